''' <summary>
''' A Windows Forms panel that writes bytes to a USB device over a WinUSB bulk-out pipe and reads a
''' 75-byte reply from the bulk-in pipe. Each button handler first calls BuscarDispositivo to set
''' myDeviceDetected, then uses the handle and pipe IDs held in myWinUsbDevice.myDevInfo. Sent and
''' received data appear twice, as plain text and as dot-separated hex pairs. The hex boxes drive
''' their text twins through TextChanged handlers, which do nothing while Sw_Cargando is True.
''' DefInstance supplies a shared default instance, created on demand.
''' </summary>
Friend Class Ctrl990
    Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As Ctrl990
	Private Shared m_InitializingDefInstance As Boolean
	''' <summary>
	''' Returns the shared form and builds a new one when none exists or the last one was disposed.
	''' m_InitializingDefInstance is True only during that construction.
	''' </summary>
	Public Shared Property DefInstance() As Ctrl990
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Ctrl990()
                m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region


	''' <summary>
	''' While True, both hex TextChanged handlers return at once. Load sets it False, so the
	''' handlers run from then on.
	''' </summary>
	Dim Sw_Cargando As Boolean


    Private Sub Ctrl990_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load


        txtSend.Text = ""
        txtSendHex.Text = ""
        txtRcv.Text = ""
        txtRcvHex.Text = ""
        Sw_Cargando = False


    End Sub

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

		Dim lpdwBytesRead As UInt32
        Dim lpdwBytesWritten As UInt32
        Dim lpdwBytesToSendW As UInt32
        Dim lpdwBytesToSendR As UInt32
        Dim Fin_Linea As String
        Dim Numero_Char As String
        Dim Cadena As String
        Dim Cadena1 As String
        Dim lpBytesW() As Byte
        Dim Hlr_W As Double
        Dim Resultado As Boolean
        Dim i As Integer

        Cadena = ""
        Cadena1 = ""
        Dim myAsciiEncoding As New System.Text.ASCIIEncoding()


        myDeviceDetected = BuscarDispositivo()

        Cadena = txtSend.Text

        ' This buffer and its count are replaced once the hex box is parsed below, so the bytes
        ' written come from txtSendHex, not txtSend.
        lpBytesW = myAsciiEncoding.GetBytes(Cadena)
        lpdwBytesToSendW = Convert.ToUInt32(lpBytesW.Length)

        Hlr_W = 0

        ' The first pass counts tokens: one per dot plus one for the last token. For example,
        ' "41.42.0D" gives Hlr_W = 3.
        Fin_Linea = Trim(txtSendHex.Text)
        Do While Len(Fin_Linea) <> 0
            If InStr(Fin_Linea, ".") = 0 Then
                Hlr_W = Hlr_W + 1
                Fin_Linea = ""
            Else
                Hlr_W = Hlr_W + 1
                Fin_Linea = Mid(Fin_Linea, InStr(Fin_Linea, ".") + 1, Len(Fin_Linea))
            End If
        Loop

        ' Sized to Hlr_W bytes. An empty hex box leaves Hlr_W at 0, and ReDim(-1) then gives a
        ' zero-length array.
        ReDim lpBytesW(CInt(Hlr_W - 1))
        i = -1
        Fin_Linea = Trim(txtSendHex.Text)
        ' The second pass splits on dots again and parses each token as base 16, so "41.42.0D"
        ' becomes 65, 66, 13. A token above FF makes CByte throw, which shows the message and
        ' returns before any write.
        Do While Len(Fin_Linea) <> 0
            If InStr(Fin_Linea, ".") = 0 Then
                Numero_Char = Fin_Linea
                Fin_Linea = ""
            Else
                Numero_Char = Mid(Fin_Linea, 1, InStr(Fin_Linea, ".") - 1)
                Fin_Linea = Mid(Fin_Linea, InStr(Fin_Linea, ".") + 1, Len(Fin_Linea))
            End If
            i = i + 1
            Try
                lpBytesW(i) = CByte(Convert.ToInt32(Numero_Char, 16))
            Catch ex As Exception
                MsgBox("El valor hexadecimal no es válido: " & Numero_Char, MsgBoxStyle.Information, "Información")
                Exit Sub
            End Try
        Loop


        lpdwBytesToSendW = Convert.ToUInt32(lpBytesW.Length)
        ' The byte count is taken from lpBytesW.Length. A failed write only shows a message, and
        ' the read below still runs.
        Resultado = WinUsbDemo.WinUsbDevice.WinUsb_WritePipe(myWinUsbDevice.myDevInfo.winUsbHandle, myWinUsbDevice.myDevInfo.bulkOutPipe, lpBytesW, lpdwBytesToSendW, lpdwBytesWritten, System.IntPtr.Zero)
        If Resultado = False Then
            MsgBox("Ha surgido un problema al enviar información al USB", MsgBoxStyle.Information, "Información")

        End If



        lpdwBytesToSendR = 75

        txtRcv.Text = ""
        txtRcvHex.Text = ""

        ' Fills the read buffer with 75 spaces (0x20). The display loop covers all 75 positions
        ' and ignores lpdwBytesRead, so any byte the read leaves unfilled shows as 20.
        lpBytesW = myAsciiEncoding.GetBytes(Space(75))


        Resultado = WinUsbDemo.WinUsbDevice.WinUsb_ReadPipe(myWinUsbDevice.myDevInfo.winUsbHandle, myWinUsbDevice.myDevInfo.bulkInPipe, lpBytesW, lpdwBytesToSendR, lpdwBytesRead, System.IntPtr.Zero)
        If Resultado = False Then
            MsgBox("Ha surgido un problema al leer información del USB", MsgBoxStyle.Information, "Información")
        End If


        txtRcv.Text = myAsciiEncoding.GetString(lpBytesW)

        ' Appends two-digit uppercase hex pairs joined by dots, so byte 10 becomes "0A". Each
        ' append raises txtRcvHex_TextChanged, which rebuilds txtRcv and replaces the text set
        ' from GetString.
        For i = 0 To 74
            If Trim(txtRcvHex.Text) <> "" Then
                txtRcvHex.Text = txtRcvHex.Text & "."
            End If

            Numero_Char = Hex(lpBytesW(i))
            If Len(Numero_Char) = 1 Then
                Numero_Char = "0" + Numero_Char
            End If
            txtRcvHex.Text = txtRcvHex.Text & Numero_Char
        Next i




    End Sub


    Private Sub Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Performs only the read half of Button1_Click, with the same 75-byte space-filled buffer and
    ''' the same display. The 75-element array declared here is replaced by GetBytes.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim lpdwBytesRead As UInt32
        Dim lpdwBytesToSendR As UInt32
        Dim Numero_Char As String
        Dim Cadena As String
        Dim Cadena1 As String
        Dim lpBytesW(74) As Byte
        Dim Resultado As Boolean
        Dim i As Integer

        Cadena = ""
        Cadena1 = ""
        Dim myAsciiEncoding As New System.Text.ASCIIEncoding()

        myDeviceDetected = BuscarDispositivo()

        lpdwBytesToSendR = 75
        lpBytesW = myAsciiEncoding.GetBytes(Space(75))
        txtRcv.Text = ""
        txtRcvHex.Text = ""
        Resultado = WinUsbDemo.WinUsbDevice.WinUsb_ReadPipe(myWinUsbDevice.myDevInfo.winUsbHandle, myWinUsbDevice.myDevInfo.bulkInPipe, lpBytesW, lpdwBytesToSendR, lpdwBytesRead, System.IntPtr.Zero)
        If Resultado = False Then
            MsgBox("Ha surgido un problema al leer información del USB", MsgBoxStyle.Information, "Información")
        End If


        txtRcv.Text = myAsciiEncoding.GetString(lpBytesW)


        For i = 0 To 74
            If Trim(txtRcvHex.Text) <> "" Then
                txtRcvHex.Text = txtRcvHex.Text & "."
            End If

            Numero_Char = Hex(lpBytesW(i))
            If Len(Numero_Char) = 1 Then
                Numero_Char = "0" + Numero_Char
            End If
            txtRcvHex.Text = txtRcvHex.Text & Numero_Char
        Next i


    End Sub

    ''' <summary>
    ''' Rebuilds txtSend on every edit of the hex box. For example, "48.00.49" gives "H I". A token
    ''' that does not parse, such as a half-typed "4G", jumps to Salir and keeps whatever was
    ''' converted up to that point.
    ''' </summary>
    Private Sub txtSendHex_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSendHex.TextChanged
        On Error GoTo Salir
        Dim Numero_Char As String
        Dim Fin_Linea As String


        If Sw_Cargando = True Then
            Exit Sub
        End If

        txtSend.Text = ""

        Fin_Linea = txtSendHex.Text

        Do While Len(Fin_Linea) <> 0
            If InStr(Fin_Linea, ".") = 0 Then
                Numero_Char = Fin_Linea
                Fin_Linea = ""
            Else
                Numero_Char = Mid(Fin_Linea, 1, InStr(Fin_Linea, ".") - 1)
                Fin_Linea = Mid(Fin_Linea, InStr(Fin_Linea, ".") + 1, Len(Fin_Linea))
            End If

            ' Only the exact token "00" becomes a space. A single "0" goes through Chr(0) instead.
            If Numero_Char = "00" Then
                txtSend.Text = txtSend.Text & " "
            Else
                txtSend.Text = txtSend.Text & Chr(Convert.ToInt32(Numero_Char, 16))
            End If

        Loop

Salir:

    End Sub

    ''' <summary>
    ''' Works the same way for the receive pair. It fires on each append in the display loops and
    ''' when txtRcvHex is cleared, which empties txtRcv.
    ''' </summary>
    Private Sub txtRcvHex_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRcvHex.TextChanged

        On Error GoTo Salir
        Dim Numero_Char As String
        Dim Fin_Linea As String


        If Sw_Cargando = True Then
            Exit Sub
        End If

        txtRcv.Text = ""

        Fin_Linea = txtRcvHex.Text

        Do While Len(Fin_Linea) <> 0
            If InStr(Fin_Linea, ".") = 0 Then
                Numero_Char = Fin_Linea
                Fin_Linea = ""
            Else
                Numero_Char = Mid(Fin_Linea, 1, InStr(Fin_Linea, ".") - 1)
                Fin_Linea = Mid(Fin_Linea, InStr(Fin_Linea, ".") + 1, Len(Fin_Linea))
            End If
            If Numero_Char = "00" Then
                txtRcv.Text = txtRcv.Text & " "
            Else
                txtRcv.Text = txtRcv.Text & Chr(Convert.ToInt32(Numero_Char, 16))
            End If

        Loop
Salir:
    End Sub
End Class
