Option Strict Off
Option Explicit On

Imports System
Imports System.Threading
Imports System.IO.Ports
Imports System.Data
Imports System.Data.OleDb
Imports System.Net.Sockets

Partial Module LorviVelF

    Public Function Leer_Datos_Lector(ByVal Sitio, ByVal Periferico, ByVal Mensaje_Datos) As Byte()

        Dim Respuesta() As Byte
        Dim encoding As New System.Text.ASCIIEncoding
        Dim bSucess As Boolean
        Dim NumError As Integer
        Dim Ind As Integer

        ' NumError counts rejected replies. The loop gives up once it passes 20, so at most 21
        ' requests are sent.
        NumError = 0

        Do
            Leer_Datos_Lector = encoding.GetBytes(Space(75))

            ' SEMAFORO is shared with the write routines. The loop waits until no other exchange
            ' holds it, then takes it, and both branches below give it back before the reply is
            ' examined further.
            Do While SEMAFORO = "ROJO"
                Esperar(1)
            Loop

            SEMAFORO = "ROJO"

            Respuesta = Leer_Datos_IP_Lector(Sitio, Periferico, Mensaje_Datos)

            'Puede ser que no exista el periferico y devuelve No IP
            If Chr(Respuesta(0)) = "N" And Chr(Respuesta(1)) = "O" And Chr(Respuesta(2)) = "I" And Chr(Respuesta(3)) = "P" Then
                ' A reply beginning "NOIP" means the reader could not be reached. It is replaced
                ' by the "@E6" frame and returned at once, without another attempt.
                SEMAFORO = "VERDE"
                bSucess = False
                Respuesta = encoding.GetBytes(Space(75))
                Respuesta(0) = Asc("@")
                Respuesta(1) = Asc("E")
                Respuesta(2) = Asc("6")
                Leer_Datos_Lector = Respuesta
                Exit Function
            Else
                Leer_Datos_Lector = Respuesta
                SEMAFORO = "VERDE"

                ' A reply beginning "@E" is returned exactly as received, with no echo check and
                ' no further attempt.
                If Chr(Respuesta(0)) & Chr(Respuesta(1)) = "@E" Then
                    Exit Do
                Else
                    ' Bytes 0 to 10 of the reply must repeat the first 11 characters of the
                    ' request, and the first difference rejects the reply.
                    bSucess = True
                    For Ind = 0 To 10
                        If Respuesta(Ind) <> Asc(Mid(Mensaje_Datos, Ind + 1, 1)) Then
                            bSucess = False
                            Exit For
                        End If
                    Next Ind
                End If

                'Usamos estos comando que tienen solo un byte de respuesta.
                If Mid(Mensaje_Datos, 1, 3) = "@EE" Or Mid(Mensaje_Datos, 1, 3) = "@AR" Or Mid(Mensaje_Datos, 1, 3) = "@SR" Or Mid(Mensaje_Datos, 1, 3) = "@RR" Or Mid(Mensaje_Datos, 1, 2) = "@D" Or Mid(Mensaje_Datos, 1, 2) = "@F" Then
                    'Usamos estos comando que tienen solo un byte de respuesta. El byte de respuesta en todos 20 en hexadecimal.
                Else
                    ' For commands in the list above, only the echo check decides. For every other
                    ' command, a reply whose byte 75 is not 10 is rejected and requested again,
                    ' even if its echo matched.
                    If Respuesta(75) <> 10 Then
                        bSucess = False
                    End If
                End If

                If bSucess = True Then
                    Exit Do
                End If

            End If


            NumError = NumError + 1
            ' On the 21st rejection, the last reply is discarded and the "@E6" frame is returned
            ' in its place.
            If NumError > 20 Then
                Respuesta = encoding.GetBytes(Space(75))
                Respuesta(0) = Asc("@")
                Respuesta(1) = Asc("E")
                Respuesta(2) = Asc("6")
                Leer_Datos_Lector = Respuesta
                Exit Do
            End If

        Loop

        Return Leer_Datos_Lector


    End Function

    Public Function Leer_Datos(ByVal Sitio, ByVal Mensaje_Datos) As Byte()

        Dim Respuesta() As Byte
        Dim encoding As New System.Text.ASCIIEncoding
        Dim bSucess As Boolean
        Dim NumError As Integer
        Dim Ind As Integer

        NumError = 0

        Do
            Leer_Datos = encoding.GetBytes(Space(75))

            ' When the program is not connected, "@E6" is returned before SEMAFORO is taken, so a
            ' disconnected program never waits on the flag.
            If SW_CONECTADO = False Then
                bSucess = False
                Respuesta = encoding.GetBytes(Space(75))
                Respuesta(0) = Asc("@")
                Respuesta(1) = Asc("E")
                Respuesta(2) = Asc("6")

                Leer_Datos = Respuesta
                Exit Function
            End If

            Do While SEMAFORO = "ROJO"
                Esperar(1)
            Loop

            SEMAFORO = "ROJO"

            ' Only the IP and USBHID replies are checked for "NOIP". A USB reply goes straight to
            ' the acceptance checks.
            If TIPO_CONEXION = "USB" Then
                Respuesta = Leer_Datos_USB(Sitio, Mensaje_Datos)
                Leer_Datos = Respuesta
            End If

            If TIPO_CONEXION = "IP" Then
                Respuesta = Leer_Datos_IP(Sitio, Mensaje_Datos)
                'Puede ser que no exista el periferico y devuelve No IP
                If Chr(Respuesta(0)) = "N" And Chr(Respuesta(1)) = "O" And Chr(Respuesta(2)) = "I" And Chr(Respuesta(3)) = "P" Then
                    SEMAFORO = "VERDE"
                    bSucess = False
                    Respuesta = encoding.GetBytes(Space(75))
                    Respuesta(0) = Asc("@")
                    Respuesta(1) = Asc("E")
                    Respuesta(2) = Asc("6")
                    Leer_Datos = Respuesta
                    Exit Function
                Else
                    Leer_Datos = Respuesta
                End If
            End If

            If TIPO_CONEXION = "USBHID" Then
                Respuesta = Leer_Datos_USBHID(Sitio, Mensaje_Datos)
                'Puede ser que no exista el periferico y devuelve No IP
                If Chr(Respuesta(0)) = "N" And Chr(Respuesta(1)) = "O" And Chr(Respuesta(2)) = "I" And Chr(Respuesta(3)) = "P" Then
                    SEMAFORO = "VERDE"
                    bSucess = False
                    Respuesta = encoding.GetBytes(Space(75))
                    Respuesta(0) = Asc("@")
                    Respuesta(1) = Asc("E")
                    Respuesta(2) = Asc("6")
                    Leer_Datos = Respuesta
                    Exit Function
                Else
                    Leer_Datos = Respuesta
                End If
            End If
            ' The flag is released before the reply is checked, so another exchange may run
            ' between two attempts.
            SEMAFORO = "VERDE"

            If Chr(Respuesta(0)) & Chr(Respuesta(1)) = "@E" Then
                Exit Do
            Else
                bSucess = True
                For Ind = 0 To 10
                    If Respuesta(Ind) <> Asc(Mid(Mensaje_Datos, Ind + 1, 1)) Then
                        bSucess = False
                        Exit For
                    End If
                Next Ind
            End If

            'Usamos estos comando que tienen solo un byte de respuesta.
            If Mid(Mensaje_Datos, 1, 3) = "@EE" Or Mid(Mensaje_Datos, 1, 3) = "@RO" Or Mid(Mensaje_Datos, 1, 3) = "@AR" Or Mid(Mensaje_Datos, 1, 3) = "@SR" Or Mid(Mensaje_Datos, 1, 3) = "@RR" Or Mid(Mensaje_Datos, 1, 2) = "@D" Or Mid(Mensaje_Datos, 1, 2) = "@F" Then
                'Usamos estos comando que tienen solo un byte de respuesta. El byte de respuesta en todos 20 en hexadecimal.
            Else
                ' Over USBHID, the line-feed test at byte 75 is skipped, which leaves only the
                ' echo check.
                If TIPO_CONEXION <> "USBHID" Then
                    If Respuesta(75) <> 10 Then
                        bSucess = False
                    End If
                End If
            End If

            If bSucess = True Then
                Exit Do
            End If

            NumError = NumError + 1
            If NumError > 20 Then
                Respuesta = encoding.GetBytes(Space(75))
                Respuesta(0) = Asc("@")
                Respuesta(1) = Asc("E")
                Respuesta(2) = Asc("6")
                Leer_Datos = Respuesta
                Exit Do
            End If

        Loop
        Return Leer_Datos

    End Function

    ''' <summary>
    ''' Writes the request to the WinUSB bulk-out pipe and reads the reply from the bulk-in pipe. It
    ''' repeats until bytes 0, 1, 9 and 10 of the reply match the request. Sitio does not choose the
    ''' device, because every call uses the same WinUSB handle.
    ''' </summary>
    Public Function Leer_Datos_USB(ByVal Sitio, ByVal Mensaje_Datos) As Byte()

        Dim Respuesta() As Byte
        Dim Tamano As UInt32
        Dim PuertoActivo As Boolean
        Dim DeviceId As Long
        Dim Errorx As Integer
        Dim Respuesta_String As String = ""
        Dim RespuestaSinLen As UInt32
        Dim bSucess As Boolean

        ' Replies are read as 76 bytes, except for "@EE" and "@RO" requests, which ask the pipe
        ' for 65.
        RespuestaSinLen = 76

        If Mid(Mensaje_Datos, 1, 3) = "@EE" Then
            RespuestaSinLen = 65
        End If

        If Mid(Mensaje_Datos, 1, 3) = "@RO" Then
            RespuestaSinLen = 65
        End If

        Dim Reintentos As Integer
        Reintentos = 0

        Do

            Dim bWriteData() As Byte = System.Text.Encoding.Default.GetBytes(Space(76))
            Dim retBytes() As Byte


            bWriteData = System.Text.Encoding.Default.GetBytes(Mensaje_Datos)
            ' retBytes keeps the sent bytes. The later assignment to bWriteData creates a new
            ' 76-space array rather than overwriting this one, so the request and the reply can
            ' both be compared after the read.
            retBytes = bWriteData
            Respuesta = System.Text.Encoding.Default.GetBytes(Space(76))

            Dim NumBytesRet As UInt32
            Dim length As UInt32
            length = Convert.ToUInt32(bWriteData.Length)

            PuertoActivo = WinUsbDemo.WinUsbDevice.WinUsb_WritePipe(PelsaTo.myWinUsbDevice.myDevInfo.winUsbHandle, PelsaTo.myWinUsbDevice.myDevInfo.bulkOutPipe, bWriteData, length, NumBytesRet, IntPtr.Zero)


            bWriteData = System.Text.Encoding.Default.GetBytes(Space(76))


            ' The read fills the fresh 76-space buffer, and any position the pipe does not fill
            ' stays a space.
            PuertoActivo = WinUsbDemo.WinUsbDevice.WinUsb_ReadPipe(PelsaTo.myWinUsbDevice.myDevInfo.winUsbHandle, PelsaTo.myWinUsbDevice.myDevInfo.bulkInPipe, bWriteData, RespuestaSinLen, Tamano, IntPtr.Zero)

            ' A mismatch in bytes 0, 1, 9 or 10 triggers another write and read. After 21
            ' mismatches, the user is told and 76 spaces are returned.
            If retBytes(0) <> bWriteData(0) Or retBytes(1) <> bWriteData(1) Or retBytes(9) <> bWriteData(9) Or retBytes(10) <> bWriteData(10) Then

                Reintentos = Reintentos + 1
                If Reintentos > 20 Then
                    ' The message prints bytes 9 and 10 as decimal numbers joined without a
                    ' separator. For example, bytes 0 and 37 appear as "037".
                    MsgBox("Solicitado el bloque " & retBytes(9) & retBytes(10) & " y recibido el bloque " & bWriteData(9) & bWriteData(10))
                    Respuesta = System.Text.Encoding.Default.GetBytes(Space(76))
                    Exit Do
                End If

            Else
                Respuesta = bWriteData
                Exit Do
            End If

        Loop

        Return Respuesta

    End Function

    Public Function Leer_Datos_USBHID(ByVal Sitio, ByVal Mensaje_Datos) As Byte()
        Dim oConn As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim oDataAdapter As New OleDb.OleDbDataAdapter
        Dim oDataSet As New DataSet
        Dim oRow As DataRow

        Dim bData(152) As Byte
        Dim Respuesta(8200) As Byte
        Dim sSql As String
        Dim Ind As Integer

        Dim myHidDevice As HidLibrary.HidDevice
        Dim devices() As HidLibrary.HidDevice
        Dim MensajeByte As Byte() = New Byte(75) {}

        On Error GoTo vb1

        Leer_Datos_USBHID = System.Text.Encoding.Default.GetBytes(Space(76))

        oConn.Open()
        sSql = "Select * from FSites Where xSite = ?"
        oDataAdapter = New OleDb.OleDbDataAdapter(sSql, oConn)
        oDataAdapter.SelectCommand.Parameters.AddWithValue("?", Sitio)
        oDataSet.Clear()
        oDataAdapter.SelectCommand.CommandText = sSql
        oDataAdapter.Fill(oDataSet)
        oConn.Close()

        If oDataSet.Tables(0).Rows.Count = 0 Then
            Return Leer_Datos_USBHID
        End If

        oRow = oDataSet.Tables(0).Rows(0)

        Dim Codigo_Serial As String = Trim(Validar(oRow("xIden")))

        ' With Option Strict Off, the "&H" strings are converted to Integer as hex numbers, the
        ' same IDs Grabar_Datos_UsbHID builds with CInt.
        devices = HidLibrary.HidDevices.Enumerate("&H04D8", "&H" & Codigo_Serial)

        If devices.Length > 0 Then
            myHidDevice = devices(0)
            myHidDevice.MonitorDeviceEvents = True
            If (myHidDevice.IsOpen = False) Then
                myHidDevice.OpenDevice(HidLibrary.HidDevice.DeviceMode.Overlapped, HidLibrary.HidDevice.DeviceMode.NonOverlapped)
            End If
        Else
            Respuesta(0) = Asc("N")
            Respuesta(1) = Asc("O")
            Respuesta(2) = Asc("I")
            Respuesta(3) = Asc("P")
            Return Respuesta
        End If


        Dim bWriteData() As Byte

        'Esta funcion es extraña que devuelva dos tramas como respuesta. Hay que pedir la parte alta y luego la parte baja.


        bWriteData = System.Text.Encoding.Default.GetBytes(Mensaje_Datos)
        bData = System.Text.Encoding.Default.GetBytes(Space(156))

        ' The report starts with report ID 0, and the message follows from index 1. MensajeByte
        ' has 76 slots, so at most 75 message bytes fit, and any unused slot stays 0.
        MensajeByte(0) = 0

        For Ind = 0 To bWriteData.Length - 1
            MensajeByte(Ind + 1) = bWriteData(Ind)
        Next

        myHidDevice.Write(MensajeByte)


        ' A second report is read when the message is longer than 64 characters or starts with
        ' "@RB".
        Dim Longitud_longitud As Integer = 1
        If Len(Mensaje_Datos) > 64 Then
            Longitud_longitud = 2
        End If

        If Mid(Mensaje_Datos, 1, 3) = "@RB" Then
            Longitud_longitud = 2
        End If

        Dim data As HidLibrary.HidDeviceData
        data = myHidDevice.Read(TIEMPO_ESPERA_USBHID)

        Dim data2 As HidLibrary.HidDeviceData

        'Comprobar el comando de solicitud del lector a ver si le añadimos que devuelva dos tramas de 64 bytes, hay que pedir dos tramas a la vez
        If Longitud_longitud = 2 Then
            data2 = myHidDevice.Read(TIEMPO_ESPERA_USBHID)

        End If

        ' Byte 0 of each input report is the report ID and is dropped. The second report's data
        ' starts at offset 64 of a 156-space buffer, so positions no report fills remain spaces.
        For Ind = 1 To data.Data.Length - 1
            bData(Ind - 1) = data.Data(Ind)
        Next Ind

        If Longitud_longitud = 2 Then
            For Ind = 1 To data2.Data.Length - 1
                bData(Ind - 1 + 64) = data2.Data(Ind)
            Next Ind
        End If

        Respuesta = bData
        Leer_Datos_USBHID = Respuesta
        ' The device is closed after every exchange and opened again on the next call.
        myHidDevice.MonitorDeviceEvents = False
        myHidDevice.CloseDevice()

        Return Leer_Datos_USBHID

vb1:
        ' The connection is closed here as well, in case the error came from the database query.
        oConn.Close()
        If Not myHidDevice Is Nothing Then
            myHidDevice.MonitorDeviceEvents = False
            myHidDevice.CloseDevice()
        End If
        Respuesta(0) = Asc("@")
        Respuesta(1) = Asc("E")
        Respuesta(2) = Asc("6")
        Return Respuesta

    End Function

    ''' <summary>
    ''' Connects the shared tcpClient901 to the reader of a site and door (xDoor) listed in FDoor.
    ''' It uses the external address and port when xchkExtern is "S". If no door row exists, it
    ''' returns without connecting and without setting Sw_Error_Abrir_Puerto.
    ''' </summary>
    Public Sub Abrir_Puerto_IP_Lector(ByVal Sitio, ByVal Periferico)

        Dim oConn As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim oCmd As OleDb.OleDbCommand
        Dim oDataAdapter As New OleDb.OleDbDataAdapter
        Dim oDataSet As New DataSet
        Dim oRow As DataRow
        Dim bSucess As Boolean
        Dim strCnn, Direccion As String
        Dim PuertoIP As Integer
        Dim bRefresh As Boolean
        Dim NumAtentoError As Integer

        On Error GoTo No_Puerto

        Sw_Error_Abrir_Puerto = False

        oConn.Open()
        strCnn = "Select * from FDoor Where xSite = ? and xDoor = ?"
        oDataAdapter = New OleDb.OleDbDataAdapter(strCnn, oConn)
        oDataAdapter.SelectCommand.Parameters.AddWithValue("?", Sitio)
        oDataAdapter.SelectCommand.Parameters.AddWithValue("?", Periferico)
        oDataSet.Clear()
        oDataAdapter.SelectCommand.CommandText = strCnn
        oDataAdapter.Fill(oDataSet)
        oConn.Close()

        If oDataSet.Tables(0).Rows.Count = 0 Then Exit Sub

        oRow = oDataSet.Tables(0).Rows(0)

        PuertoIP = Trim(Validar(oRow("xPortLec")))
        Direccion = Convertir_IP(Trim(Validar(oRow("xIPLec"))))

        If Trim(Validar(oRow("xchkExtern"))) = "S" Then
            Direccion = Convertir_IP(Trim(Validar(oRow("xIPLecExt"))))
            PuertoIP = Trim(Validar(oRow("xPortLecExt")))
        End If

        NumAtentoError = 0
Intenta2:
        NumAtentoError = NumAtentoError + 1

        ' An existing connection is reused, so the address read above is only used when the client
        ' is not connected.
        If tcpClient901.Connected = False Then
            tcpClient901.Connect(Direccion, PuertoIP)
        End If

        Exit Sub

No_Puerto:
        oConn.Close()
        ' Only a failure after the first connect attempt is retried: the client is replaced and
        ' the connect runs once more. A database error, which leaves NumAtentoError at 0, or a
        ' second connect failure sets Sw_Error_Abrir_Puerto instead.
        If NumAtentoError = 1 Then
            tcpClient901.Close()
            tcpClient901 = New TcpClient()
            Resume Intenta2
        End If
        Sw_Error_Abrir_Puerto = True
        Exit Sub


    End Sub


End Module
