' Polls a network reader for its most recent plate reading and its read counters, and wires up the
' form's reader tab, tab drawing, Enter-key navigation and plate context menu. Timer3 drives the
' polling by calling Leer_Ultima_Matricula, which pings the device, sends an "@LM" frame and shows
' the plate, then sends an "@RC" frame and shows two counters. Sw_Lector_Conectado is the shared
' switch: the poll, the status icon and the external-connection checkbox all read or clear it. A
' right-click on the plate label opens Mnu, whose M1 handler copies the plate and shares it
' through xULTIMA_MATRICULA while Ctrl009 is open.
Imports System.Net

Partial Class Ctrl008
    Inherits System.Windows.Forms.Form

    Private Sub Leer_Ultima_Matricula()
        Dim ds As DataSet
        Dim Busca_Ch As String
        Dim Busca_Sn As String
        Dim Busca_Ch_Hexa As String
        Dim Rsp As String
        Dim Comando As String
        Dim CodigoEncriptacion As String
        Dim SNC_Hexa As String

        Dim cn As New OleDb.OleDbConnection(CONEXIONMDB)


        Dim da As New OleDb.OleDbDataAdapter
        ds = New DataSet


        ' Any runtime error in this method jumps to L0. This includes a bad IP string, a ping
        ' exception, or Asc on an empty Mid result when a reply is short.
        On Error GoTo L0

        ' Polling does nothing unless the reader option is on and a previous step marked the
        ' reader connected. Once Sw_Lector_Conectado is cleared, every later tick returns here.
        If chkLector.Checked = False Then
            Exit Sub
        End If

        If Sw_Lector_Conectado = False Then
            Exit Sub
        End If

        Timer3.Enabled = False
        Dim SIP As String
        ' Address precedence: IP_Ant over TextBox6 over TextBox5, so a stored address always wins
        ' when it is non-blank.
        SIP = Trim(TextBox5.Text)

        If Trim(TextBox6.Text) <> "" Then
            SIP = Trim(TextBox6.Text)
        End If

        If Trim(IP_Ant) <> "" Then
            SIP = IP_Ant
        End If

        SIP = Convertir_IP(SIP)

        'CHEQUEO SI EL LECTOR ESTA CONECTADO O NO
        '*************************************************
        Dim ipAd As IPAddress = IPAddress.Parse(SIP)
        'Sendamos el ping al ipaddress, 
        Dim pingEnviador As New System.Net.NetworkInformation.Ping()
        'solicitamos el ping
        Dim resp As System.Net.NetworkInformation.PingReply = pingEnviador.Send(ipAd)
        ' An unreachable device clears the connected flag, so later ticks exit at the check above
        ' until something sets it again.
        If resp.Status <> System.Net.NetworkInformation.IPStatus.Success Then
            Sw_Lector_Conectado = False
            Timer3.Enabled = True
            Exit Sub
        End If
        '**************************************************


        Rsp = ""
        Busca_Ch = Trim(TextBox7.Text)
        Busca_Sn = Trim(TextBox8.Text)

        ' Stored codes override the typed channel and serial in the same way the stored IP
        ' overrides the address boxes.
        If CodC_Ant <> "" Then Busca_Ch = CodC_Ant
        If CodS_Ant <> "" Then Busca_Sn = CodS_Ant

        '--------------------------SOLICITO ULTIMA MATRICULA DE NIVEL DE ACCESO---------------------------------

        Busca_Ch_Hexa = ""
        SNC_Hexa = ""

        ' Only characters 1 to 8 of the result are used below. Mid past the end returns an empty
        ' string, so a shorter result yields fewer bits rather than an error.
        CodigoEncriptacion = Encriptar_Comunicacion(Busca_Sn, Busca_Ch)

        'ENCRIPTADO DEL SERIAL
        SNC_Hexa = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(CodigoEncriptacion, 1, 1)) + Pasar_A_Binario(Mid(CodigoEncriptacion, 2, 1))))
        ' Each output character packs two input characters: positions 1+2, 3+4, 5+6 and 7+8 give
        ' four characters. The channel below uses 1+2 and 3+4 to give two.
        SNC_Hexa = SNC_Hexa + Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(CodigoEncriptacion, 3, 1)) + Pasar_A_Binario(Mid(CodigoEncriptacion, 4, 1))))
        SNC_Hexa = SNC_Hexa + Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(CodigoEncriptacion, 5, 1)) + Pasar_A_Binario(Mid(CodigoEncriptacion, 6, 1))))
        SNC_Hexa = SNC_Hexa + Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(CodigoEncriptacion, 7, 1)) + Pasar_A_Binario(Mid(CodigoEncriptacion, 8, 1))))

        Busca_Ch_Hexa = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Busca_Ch, 1, 1)) + Pasar_A_Binario(Mid(Busca_Ch, 2, 1))))
        Busca_Ch_Hexa = Busca_Ch_Hexa + Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Busca_Ch, 3, 1)) + Pasar_A_Binario(Mid(Busca_Ch, 4, 1))))

        lblUltMatricula.Text = ""
        ' Frame length is 3 + 4 + 2 + 2 = 11 characters. The label is blanked first so a failed or
        ' empty read does not leave an old plate showing.
        Comando = "@LM" + SNC_Hexa + Busca_Ch_Hexa + "Tx"

        Dim Envia As Byte()
        ' Each exchange closes tcpClient901 right after reading, so both requests use a fresh
        ' connection.
        Envia = Leer_Datos_Lector(Valor(ComboBox1.Text), Valor(ComboBox2.Text), Comando)
        tcpClient901.Close()
        ' The reply is decoded with the system default code page so character positions below line
        ' up with reply bytes for single-byte pages.
        Rsp = System.Text.Encoding.Default.GetString(Envia)

        ' Codes @E1 to @E6 each show a message and stop polling. Any other "@E" reply keeps the
        ' timer running and retries on the next tick.
        If Mid(Rsp, 1, 2) = "@E" Then
            'MANEJO ERRORES
            If Mid(Rsp, 1, 3) = "@E1" Then
                MsgBox(Mensaje("Ctrl032", 51), MsgBoxStyle.Information, Mensaje("General", 5005))
                Timer3.Enabled = False
                Sw_Lector_Conectado = False
                Exit Sub
            End If

            If Mid(Rsp, 1, 3) = "@E2" Then
                MsgBox(Mensaje("Ctrl032", 52), MsgBoxStyle.Information, Mensaje("General", 5005))
                Timer3.Enabled = False
                Sw_Lector_Conectado = False
                Exit Sub
            End If

            If Mid(Rsp, 1, 3) = "@E3" Then
                MsgBox(Mensaje("Ctrl032", 53), MsgBoxStyle.Information, Mensaje("General", 5005))
                Timer3.Enabled = False
                Sw_Lector_Conectado = False
                Exit Sub
            End If

            If Mid(Rsp, 1, 3) = "@E4" Then
                MsgBox(Mensaje("Ctrl032", 56), MsgBoxStyle.Information, Mensaje("General", 5005))
                Timer3.Enabled = False
                Sw_Lector_Conectado = False
                Exit Sub
            End If

            If Mid(Rsp, 1, 3) = "@E5" Then
                MsgBox(Mensaje("Ctrl032", 57), MsgBoxStyle.Information, Mensaje("General", 5005))
                Timer3.Enabled = False
                Sw_Lector_Conectado = False
                Exit Sub
            End If
            If Mid(Rsp, 1, 3) = "@E6" Then
                MsgBox(Mensaje("Ctrl008", 58), MsgBoxStyle.Information, Mensaje("General", 5005))
                Timer3.Enabled = False
                Sw_Lector_Conectado = False
                Exit Sub
            End If


            If Mid(Rsp, 1, 4) = "NOIP" Then
                MsgBox(Mensaje("Ctrl032", 51), MsgBoxStyle.Information, Mensaje("General", 5005))
                Timer3.Enabled = False
                Sw_Lector_Conectado = False
                Exit Sub
            End If

            Timer3.Enabled = True 'Este lo dejo para que siga buscando matriculas hasta que se corte 
            Exit Sub
        End If
        '--------------------------------------------------------------------------------

        Rsp = Mid(Rsp, 12, 12)
        If Trim(Rsp) = "" Then
            Timer3.Enabled = True
            Exit Sub
        End If
        ' NUL padding is removed and the text is upper-cased. Setting the label fires
        ' lblUltMatricula_TextChanged, which enables M1 for a non-blank plate.
        lblUltMatricula.Text = UCase(Trim(Replace(Rsp, Chr(0), "")))

        lblConError.Text = ""
        lblSinError.Text = ""

        ' Same 11-character layout as the "@LM" frame, ending in two zero characters instead of
        ' "Tx".
        Comando = "@RC" + SNC_Hexa + Busca_Ch_Hexa + Chr(0) + Chr(0)

        Envia = Leer_Datos_Lector(Valor(ComboBox1.Text), Valor(ComboBox2.Text), Comando)
        tcpClient901.Close()
        Rsp = System.Text.Encoding.Default.GetString(Envia)

        If Mid(Rsp, 1, 2) = "@E" Then
            'MANEJO ERRORES
            If Mid(Rsp, 1, 3) = "@E1" Then
                MsgBox(Mensaje("Ctrl032", 51), MsgBoxStyle.Information, Mensaje("General", 5005))
                Timer3.Enabled = False
                Sw_Lector_Conectado = False
                Exit Sub
            End If

            If Mid(Rsp, 1, 3) = "@E2" Then
                MsgBox(Mensaje("Ctrl032", 52), MsgBoxStyle.Information, Mensaje("General", 5005))
                Timer3.Enabled = False
                Sw_Lector_Conectado = False
                Exit Sub
            End If

            If Mid(Rsp, 1, 3) = "@E3" Then
                MsgBox(Mensaje("Ctrl032", 53), MsgBoxStyle.Information, Mensaje("General", 5005))
                Timer3.Enabled = False
                Sw_Lector_Conectado = False
                Exit Sub
            End If

            If Mid(Rsp, 1, 3) = "@E4" Then
                MsgBox(Mensaje("Ctrl032", 56), MsgBoxStyle.Information, Mensaje("General", 5005))
                Timer3.Enabled = False
                Sw_Lector_Conectado = False
                Exit Sub
            End If

            If Mid(Rsp, 1, 3) = "@E5" Then
                MsgBox(Mensaje("Ctrl032", 57), MsgBoxStyle.Information, Mensaje("General", 5005))
                Timer3.Enabled = False
                Sw_Lector_Conectado = False
                Exit Sub
            End If
            If Mid(Rsp, 1, 3) = "@E6" Then
                MsgBox(Mensaje("Ctrl008", 58), MsgBoxStyle.Information, Mensaje("General", 5005))
                Timer3.Enabled = False
                Sw_Lector_Conectado = False
                Exit Sub
            End If


            If Mid(Rsp, 1, 4) = "NOIP" Then
                MsgBox(Mensaje("Ctrl032", 51), MsgBoxStyle.Information, Mensaje("General", 5005))
                Timer3.Enabled = False
                Sw_Lector_Conectado = False
                Exit Sub
            End If

            Timer3.Enabled = True 'Este lo dejo para que siga buscando matriculas hasta que se corte 
            Exit Sub
        End If ' ------------------------------------------------------------------------

        ' The payload is kept as a 64-character window starting at reply position 12, so window
        ' offsets 39 to 42 below are reply positions 50 to 53.
        Rsp = Mid(Rsp, 12, 64)

        If Trim(Rsp) = "" Then
            Timer3.Enabled = True
            Exit Sub
        End If

        lblConError.Text = ""
        lblSinError.Text = ""

        lblSinError.Text = ""
        lblConError.Text = ""

        'SOLICITO SIN / CON ERROR LECTURA
        '---------------------------------
        'Modificando para que tome los 4 caracteres.
        lblSinError.Text = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(Rsp, 39, 1))) + Pasar_Ascii_a_8_Bits(Asc(Mid(Rsp, 40, 1))))
        lblConError.Text = Pasar_Bits_A_Numero(Pasar_Ascii_a_8_Bits(Asc(Mid(Rsp, 41, 1))) + Pasar_Ascii_a_8_Bits(Asc(Mid(Rsp, 42, 1))))

        'FIN LECTURA SIN/CON ERROR
        '----------------------------

        Timer3.Enabled = True


        Exit Sub
' The shared error exit stops polling and marks the reader disconnected. Polling stays stopped
' until the flag is set again elsewhere.
L0:     Timer3.Enabled = False
        Sw_Lector_Conectado = False
    End Sub

    ''' <summary>
    ''' Blank tab captions mark the reader tabs as unavailable. TabControl1_MouseDown relies on that
    ''' blank caption to send the user back to the first tab.
    ''' </summary>
    Private Sub chkLector_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLector.CheckedChanged
        If chkLector.Checked = True Then
            Lector.Text = Cargar_Idioma(Me.Name, "Tab2")
            ConexionExterna.Text = Cargar_Idioma(Me.Name, "Tab3")
            grpLector.Enabled = True
            grpLector.Visible = True
        Else
            Lector.Text = ""
            ConexionExterna.Text = ""
            grpLector.Enabled = False
            grpLector.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' While connected, the counter cycles 1, 2, 1, 2 (3 wraps to 1), alternating the icons of sts2
    ''' panels 1 and 2 to make a blink. Disconnected shows panel 0's icon steadily.
    ''' </summary>
    Private Sub IconoConexion_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles IconoConexion.Tick

        If Sw_Lector_Conectado = True Then
            Sw_Icono = Sw_Icono + 1
            If Sw_Icono = 3 Then Sw_Icono = 1
            If Sw_Icono = 1 Then sts1.Panels(0).Icon = sts2.Panels(1).Icon
            If Sw_Icono = 2 Then sts1.Panels(0).Icon = sts2.Panels(2).Icon
        Else
            sts1.Panels(0).Icon = sts2.Panels(0).Icon

        End If
    End Sub

    Private Sub chkLector_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLector.Click

    End Sub

    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click

    End Sub

    Private Sub TabControl1_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.ClientSizeChanged

    End Sub

    ''' <summary>
    ''' Owner-draws each tab header. For side-aligned tabs it rotates the drawing around the tab
    ''' centre so the caption runs along the tab. The transform is reset and the brushes and format
    ''' are disposed on every call, because this runs once per tab per repaint.
    ''' </summary>
    Private Sub TabControl1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TabControl1.DrawItem
        'PERMITE CAMBIAR COLORES EN LOS CONTROLES DEL TABCONTROL. NOTA: PARA PODER USAR ESTA PORPIEDAD EN EL CLIENTE, ES NECESARIO USAR DOTNET 2.0 O MAS
        Dim oTabPage As TabPage
        Dim rect As Rectangle
        Dim backBrush As SolidBrush
        Dim foreBrush As SolidBrush
        Dim stringFormat As StringFormat

        oTabPage = Me.TabControl1.TabPages(e.Index)
        rect = Me.TabControl1.GetTabRect(e.Index)

        backBrush = New SolidBrush(Color.LightSteelBlue)

        foreBrush = New SolidBrush(Color.Black)

        stringFormat = New StringFormat()
        stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center

        If (e.State And DrawItemState.Selected) <> 0 Then

            'CAMBIA EL COLOR DE LA PESTAÑA SELECCIONADA

            backBrush.Color = Color.LightSteelBlue

            foreBrush.Color = Color.Black

            ' The selected tab grows 2 pixels on each side, so it overlaps its neighbours and
            ' stands out.
            rect.Inflate(2, 2)

        End If

        If (Me.TabControl1.Alignment = TabAlignment.Left Or Me.TabControl1.Alignment = TabAlignment.Right) Then

            Dim DegreeAngle As Single = 90

            ' Right-aligned tabs rotate 90 degrees and left-aligned tabs rotate 270 degrees, so
            ' text reads toward the content area on each side.
            If (Me.TabControl1.Alignment = TabAlignment.Left) Then

                DegreeAngle = 270

            End If

            Dim PointF As PointF
            PointF = New PointF(((rect.Left + (rect.Width \ 2))), ((rect.Top + (rect.Height \ 2))))

            e.Graphics.TranslateTransform(PointF.X, PointF.Y)

            e.Graphics.RotateTransform(DegreeAngle)

            ' Width and height swap and the rectangle is centred on the new origin. For example, a
            ' tab 20 wide and 80 tall becomes (-40, -10, 80, 20) in rotated space.
            rect = New Rectangle((-(rect.Height \ 2)), (-(rect.Width \ 2)), rect.Height, rect.Width)

        End If

        e.Graphics.FillRectangle(backBrush, rect)

        e.Graphics.DrawString(oTabPage.Text, e.Font, foreBrush, rect, stringFormat)

        ' Without this reset, the rotation would carry over into the next tab drawn with the same
        ' Graphics.
        e.Graphics.ResetTransform()

        backBrush.Dispose()

        foreBrush.Dispose()

        stringFormat.Dispose()
    End Sub


    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Key code 13 is Enter. The local-reader fields form a chain: TextBox5, ComboBox8,
        ' ComboBox7, TextBox7, TextBox8, TextBox9, then btnAceptar.
        If e.KeyCode = 13 Then

            TextBox5.Focus()

        End If

    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown

        If e.KeyCode = 13 Then

            ComboBox8.Focus()

        End If

    End Sub

    Private Sub ComboBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox8.KeyDown

        If e.KeyCode = 13 Then

            ComboBox7.Focus()

        End If

    End Sub

    Private Sub ComboBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox7.KeyDown

        If e.KeyCode = 13 Then

            TextBox7.Focus()

        End If

    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown

        If e.KeyCode = 13 Then

            TextBox8.Focus()

        End If

    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown

        If e.KeyCode = 13 Then

            TextBox9.Focus()

        End If

    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        If e.KeyCode = 13 Then

            btnAceptar.Focus()

        End If

    End Sub

    ''' <summary>
    ''' M1 is only enabled for a non-blank plate, which keeps Clipboard.SetText from receiving an
    ''' empty string. The shared plate value exists only while the modal dialog is open.
    ''' </summary>
    Private Sub M1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles M1.Click

        Clipboard.Clear()
        Clipboard.SetText(Trim(lblUltMatricula.Text))
        xULTIMA_MATRICULA = Trim(lblUltMatricula.Text)
        Dim frm As New Ctrl009
        ' Errors from showing the dialog are ignored, so the shared value is still cleared and the
        ' form disposed afterward.
        On Error Resume Next
        frm.ShowDialog(Me)
        xULTIMA_MATRICULA = ""
        frm.Dispose()

    End Sub


    Private Sub lblUltMatricula_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblUltMatricula.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then

            ' The menu opens at the click point, in coordinates relative to the label.
            Mnu.Show(lblUltMatricula, New Point(e.X, e.Y))

        End If

    End Sub

    Private Sub lblUltMatricula_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUltMatricula.TextChanged
        If Trim(lblUltMatricula.Text) <> "" Then
            M1.Enabled = True
        Else
            M1.Enabled = False
        End If
    End Sub

    Private Sub lblUltMatricula_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUltMatricula.Click

    End Sub

    ''' <summary>
    ''' The timer is stopped during the poll because the MsgBox calls pump messages, and a running
    ''' timer could start a nested poll. It is re-enabled afterwards, whatever the poll set.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Timer3.Enabled = False
        Call Leer_Ultima_Matricula()
        Timer3.Enabled = True
    End Sub

    ''' <summary>
    ''' Checking the external option locks the local-reader fields. Unchecking unlocks them and also
    ''' stops polling and clears the connected flag.
    ''' </summary>
    Private Sub chkExterna_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkExterna.CheckedChanged
        If chkExterna.Checked = True Then
            TextBox5.Enabled = False
            TextBox7.Enabled = False
            TextBox8.Enabled = False
            TextBox9.Enabled = False
            ComboBox8.Enabled = False
            ComboBox7.Enabled = False
            chkModo.Enabled = False
        Else
            TextBox5.Enabled = True
            TextBox7.Enabled = True
            TextBox8.Enabled = True
            TextBox9.Enabled = True
            ComboBox8.Enabled = True
            ComboBox7.Enabled = True
            chkModo.Enabled = True
            Timer3.Enabled = False
            Sw_Lector_Conectado = False
        End If
    End Sub

    ''' <summary>
    ''' The external-connection fields form their own Enter chain: TextBox6, ComboBox4, TextBox11,
    ''' TextBox10, then btnAceptar.
    ''' </summary>
    Private Sub TextBox6_KeyDown1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        If e.KeyCode = 13 Then

            ComboBox4.Focus()

        End If
    End Sub

    Private Sub ComboBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox4.KeyDown
        If e.KeyCode = 13 Then

            TextBox11.Focus()

        End If
    End Sub


    Private Sub TextBox11_KeyDown1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        If e.KeyCode = 13 Then

            TextBox10.Focus()

        End If
    End Sub

    Private Sub TextBox10_KeyDown1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        If e.KeyCode = 13 Then

            btnAceptar.Focus()

        End If
    End Sub

    Private Sub TabControl1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.GotFocus

    End Sub

    Private Sub TabControl1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabControl1.MouseDown
        ' A blank caption with the reader group disabled means the reader is turned off, so the
        ' click is redirected to the first tab.
        If Trim(TabControl1.SelectedTab.Text) = "" And grpLector.Enabled = False Then
            TabControl1.SelectTab(0)
        End If

        ' Opening the second tab with the address, channel and serial all blank fills default
        ' values, so the first poll has something to parse.
        If TabControl1.SelectedIndex = 1 Then
            If Trim(TextBox5.Text) = "" And Trim(TextBox7.Text) = "" And Trim(TextBox8.Text) = "" Then
                TextBox5.Text = "192.168.1.100"
                ComboBox8.SelectedIndex = 0
                TextBox7.Text = "0000"
                TextBox8.Text = "00000000"
            End If
        End If

    End Sub

    Private Sub TabControl1_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabControl1.Selected

    End Sub

    Private Sub General_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles General.Click

    End Sub
End Class
