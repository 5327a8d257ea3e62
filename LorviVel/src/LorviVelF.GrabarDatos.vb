' Sends command frames to per-site hardware over one of three transports (WinUSB bulk pipes, USB
' HID reports or TCP) and returns the device's reply as a byte array. Grabar_Bloque builds a "@WB"
' write frame from site codes read from the FSites table, sends it through Grabar_Datos, and
' compares the reply with the frame, resending until they match. Grabar_Datos and
' Grabar_Datos_Lector pass one transfer at a time through the shared SEMAFORO string flag, then
' hand off to a transport routine. When nothing is read, or the site is not connected, callers get
' a buffer of 76 spaces, which fails any echo comparison. Two hex helpers feed the Traza trace,
' and the relay subs only pass an action code on to Manipular_Rele.
Imports System.Net.Sockets
Imports System.Drawing.Printing
Imports System.IO.Ports
Imports System.Data.OleDb
Imports HIDLibrary

Partial Module LorviVelF

    '--------------------Control de calidad, grabación directa de códigos en USB------------
    Public Sub Grabar_Bloque(ByVal Sitio As Double, ByVal Numero_Bloque As Double, ByVal Bloque As String)
        ' Writes one block to the site's device and checks it: reads xCodC and xCodS for the site,
        ' builds the frame, sends it through Grabar_Datos and compares the start of the reply with
        ' the frame. The result is reported only through the shared Error_Grabar_Datos flag; a
        ' site with no FSites row returns at once with the flag False and nothing sent.
        Dim Linea_Enviar As String
        Dim Linea_Enviar_Grabada As String
        Dim Linea_Leer_Grabada As String
        Dim Nro_Bloque_Hex As String
        Dim Contador_Errores As Integer
        Dim SQL1 As String
        Dim myDataAdapterx As OleDbDataAdapter
        Dim dataSetx As New DataSet
        Dim cn As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim Clave, Clave_Enc, Codigo_S As String
        Dim Sin_Codificar, Codificada As Byte()
        Dim Vuelta As Integer
        Dim NumeroS As String
        Dim Pos As Integer
        Dim Letra, Letra1 As String
        Dim Txt_Baja_Jalnotor As String

        myDataAdapterx = New OleDbDataAdapter
        dataSetx = New DataSet
        ' Txt_Baja_Jalnotor records the last step reached, so the trace and error message show where a
        ' failure occurred.
        On Error GoTo Salir
        ' Cleared first so the caller can read it after the call; it goes back to True only after
        ' 50 mismatched replies or a 15th runtime error.
        Error_Grabar_Datos = False
        Contador_Errores = 0

        Txt_Baja_Jalnotor = "01"

        cn.Open()
        Txt_Baja_Jalnotor = "02"
        ' OleDb binds "?" placeholders by position, so the "@xSite" name given below is only a
        ' label.
        SQL1 = "Select * from FSites Where xSite = ?"
        myDataAdapterx = New OleDb.OleDbDataAdapter(SQL1, cn)
        Txt_Baja_Jalnotor = "03"
        dataSetx.Clear()
        Txt_Baja_Jalnotor = "04"
        myDataAdapterx.SelectCommand.CommandText = SQL1
        myDataAdapterx.SelectCommand.Parameters.AddWithValue("@xSite", Sitio)
        myDataAdapterx.Fill(dataSetx)
        cn.Close()
        Txt_Baja_Jalnotor = "05"
        If dataSetx.Tables(0).Rows.Count = 0 Then
            Exit Sub
        End If
        With dataSetx.Tables(0).Rows(0)
            ' NumeroS supplies the four characters packed into two frame bytes below; Codigo_S is
            ' only used as input to Encriptar_Comunicacion.
            NumeroS = Trim(Validar(.Item("xCodC")))
            Codigo_S = Trim(Validar(.Item("xCodS")))
        End With


        Txt_Baja_Jalnotor = "06"
        Vuelta = 0
' Retry point for a mismatched reply: the whole frame is rebuilt each time, and the error counter
' is reset so each attempt gets its own runtime-error retries.
Repetir:
        Txt_Baja_Jalnotor = "07"
        Contador_Errores = 0

        Clave = ""
        Clave_Enc = ""

        'Clave codificada para el PIN
        Clave = Encriptar_Comunicacion(Codigo_S, NumeroS)

        ' Packs pairs of characters of the encrypted key into single bytes: each character goes
        ' through Pasar_A_Binario, the two bit strings are joined and Pasar_Bits_A_Numero gives
        ' the byte's value, so characters 1 to 8 of Clave become the four characters of Clave_Enc.
        Clave_Enc = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Clave, 1, 1)) & Pasar_A_Binario(Mid(Clave, 2, 1))))
        Clave_Enc = Clave_Enc & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Clave, 3, 1)) & Pasar_A_Binario(Mid(Clave, 4, 1))))
        Clave_Enc = Clave_Enc & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Clave, 5, 1)) & Pasar_A_Binario(Mid(Clave, 6, 1))))
        Clave_Enc = Clave_Enc & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Clave, 7, 1)) & Pasar_A_Binario(Mid(Clave, 8, 1))))

        ' Clave is reused here for the first four characters of NumeroS, packed the same way into
        ' two bytes.
        Clave = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(NumeroS, 1, 1)) & Pasar_A_Binario(Mid(NumeroS, 2, 1))))
        Clave = Clave & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(NumeroS, 3, 1)) & Pasar_A_Binario(Mid(NumeroS, 4, 1))))

        ' The block number's decimal text is padded to four characters; Right keeps only the last
        ' four, so 12345 becomes "2345". Each two-character half then goes through Valor and is
        ' parsed as hex by Val("&H…") into one byte.
        Nro_Bloque_Hex = Right("0000" & Numero_Bloque, 4)
        Linea_Enviar_Grabada = Chr(Val("&H" & Valor(Mid(Nro_Bloque_Hex, 1, 2)))) & Chr(Val("&H" & Valor(Mid(Nro_Bloque_Hex, 3, 2))))

        Txt_Baja_Jalnotor = "08"

        ' Frame layout: "@WB", four key bytes, two bytes from NumeroS, two block-number bytes,
        ' then the block data as given by the caller.
        Linea_Enviar = "@WB" & Clave_Enc & Clave & Linea_Enviar_Grabada & Bloque

        ' Sin_Codificar keeps the sent frame for the comparison below; the 75-space value given to
        ' Codificada is replaced by whatever Grabar_Datos returns.
        Sin_Codificar = System.Text.Encoding.Default.GetBytes(Linea_Enviar)
        Codificada = System.Text.Encoding.Default.GetBytes(Space(75))

        Txt_Baja_Jalnotor = "09"

        Traza("Grabar_Bloque: " & Format(Sitio, "00") & " " & Format(Numero_Bloque, "0000") & " " & Convertir_Datos_Bloque(Linea_Enviar))

        Txt_Baja_Jalnotor = "10"
        Codificada = Grabar_Datos(Sitio, Linea_Enviar)
        Txt_Baja_Jalnotor = "11"

        ' Both sides of the comparison are decoded with the same Default encoding, so the sent
        ' frame and the reply are compared as equal kinds of text.
        Linea_Enviar_Grabada = System.Text.Encoding.Default.GetString(Sin_Codificar)
        Linea_Leer_Grabada = System.Text.Encoding.Default.GetString(Codificada)

        Txt_Baja_Jalnotor = "12"

        Txt_Baja_Jalnotor = "13"
        ' Only the reply's first Len(frame) characters are compared, so extra reply bytes are
        ' ignored, while a reply of 76 spaces never matches because the frame starts with "@WB".
        If Linea_Enviar_Grabada <> Mid(Linea_Leer_Grabada, 1, Len(Linea_Enviar_Grabada)) Then
            Txt_Baja_Jalnotor = "14"
            Vuelta = Vuelta + 1

            Traza("Grabar_Bloque. Bloque: " & Numero_Bloque & ". Diferencia entre el bloque grabado y el leído para confirmar.")

            Txt_Baja_Jalnotor = "15"
            ' Vuelta counts mismatches across retries: the 1st to 49th send again, and the 50th
            ' mismatch falls through to the error report, so at most 50 frames are sent.
            If Vuelta < 50 Then
                GoTo Repetir

            End If
            Txt_Baja_Jalnotor = "16"
            Letra = "" : Letra1 = ""
            ' Builds dotted hex dumps of the sent and received text for the message box; unlike
            ' Convertir_Datos_Bloque, values are not zero-padded here, so 0x05 shows as "5".
            For Pos = 1 To Len(Linea_Enviar_Grabada)
                If Trim(Letra) <> "" Then Letra = Letra & "."
                Letra = Letra & Hex(Asc(Mid(Linea_Enviar_Grabada, Pos, 1)))
                If Trim(Letra1) <> "" Then Letra1 = Letra1 & "."
                Letra1 = Letra1 & Hex(Asc(Mid(Linea_Leer_Grabada, Pos, 1)))
            Next
            Txt_Baja_Jalnotor = "17"
            MsgBox(Mensaje("Ctrl063", 21) & ": " & Sitio & " - " & Mensaje("USB", 21) & vbLf & "DEBUG S: " & Letra & vbLf & "DEBUG R: " & Letra1, MsgBoxStyle.Question, "Block - " & Numero_Bloque) '----"Error en la grabación: "

            Txt_Baja_Jalnotor = "18"
            Error_Grabar_Datos = True
        End If

        Txt_Baja_Jalnotor = "19"
        Exit Sub

Salir:
        ' Runtime-error handler: Resume re-runs the failing statement after Esperar(1), for
        ' example cn.Open when the database is busy. The 15th error within one attempt gives up,
        ' sets the flag and shows the last step reached.
        Contador_Errores = Contador_Errores + 1
        If Contador_Errores < 15 Then
            Traza("LorviVelF Grabar_Bloque: Error Proceso: " & Txt_Baja_Jalnotor & " Contador_Errores: " & Contador_Errores & " Err: " & Err.Number & "  " & Err.Description)

            Esperar(1)
            Resume
        End If
        Error_Grabar_Datos = True
        Visualizar_Error("LorviVelF  Grabar_Bloque: Proceso: " & Txt_Baja_Jalnotor)

    End Sub
    '------------------------------Código nuevo 2011/04/19

    Public Function Convertir_Datos_Bloque(ByVal Mensaje As String) As String
        ' Turns each character into two-digit uppercase hex, joined by dots: "@WB" gives
        ' "40.57.42" and an empty string gives "". Any runtime error returns "".
        On Error GoTo Salir
        Dim Numero_Hex As String
        Dim Resultado As String
        Dim i As Integer

        Resultado = ""
        Convertir_Datos_Bloque = ""
        Numero_Hex = ""
        For i = 1 To Mensaje.Length
            ' A dot goes before every entry but the first; testing Numero_Hex works because an
            ' entry is never blank.
            If Trim(Numero_Hex) <> "" Then Numero_Hex = Numero_Hex & "."
            Resultado = Hex(Asc(Mid$(Mensaje, i, 1)))
            If Len(Resultado) = 1 Then
                Resultado = "0" & Resultado
            End If
            Numero_Hex = Numero_Hex & Resultado
        Next i
        Return Numero_Hex
Salir:
        Return ""
    End Function

    Public Function Convertir_Datos_BloqueB(ByVal Mensaje As Byte()) As String
        ' Byte-array form of Convertir_Datos_Bloque: {0, 10, 255} gives "00.0A.FF". Mid$ turns
        ' each byte into its decimal text, which Hex converts back to a number before formatting.
        On Error GoTo Salir
        Dim Numero_Hex As String
        Dim Resultado As String
        Dim i As Integer

        Resultado = ""
        Convertir_Datos_BloqueB = ""
        Numero_Hex = ""
        For i = 0 To Mensaje.Length - 1
            If Trim(Numero_Hex) <> "" Then Numero_Hex = Numero_Hex & "."
            Resultado = Hex(Mid$(Mensaje(i), 1))
            If Len(Resultado) = 1 Then
                Resultado = "0" & Resultado
            End If
            Numero_Hex = Numero_Hex & Resultado
        Next i
        Return Numero_Hex
Salir:
        Return ""
    End Function

    Public Function Grabar_Datos_Lector(ByVal Sitio As Integer, ByVal Periferico As Double, ByVal Mensaje_Datos As String) As Byte()
        ' Reader variant of Grabar_Datos: it always goes over TCP to the reader given by
        ' Periferico, whatever TIPO_CONEXION says, and does not check SW_CONECTADO.
        Dim Enviado_Datos_Leido() As Byte = System.Text.Encoding.Default.GetBytes(Space(76))
        ' Waits while another transfer holds the shared flag, then takes it for this one.
        While SEMAFORO = "ROJO" : Esperar(1) : End While
        SEMAFORO = "ROJO"
        ' Given back even when the write throws (a reader that can't be reached), as in
        ' Grabar_Datos.
        Try
            Enviado_Datos_Leido = Grabar_Datos_IP_Lector(Sitio, Periferico, Mensaje_Datos)
        Finally
            SEMAFORO = "VERDE"
        End Try
        Return Enviado_Datos_Leido
    End Function

    Public Function Grabar_Datos(ByVal Sitio As Integer, ByVal Mensaje_Datos As String) As Byte()
        ' Holds the shared flag for the length of one transfer and hands off by TIPO_CONEXION. A
        ' value other than "USB", "IP" or "USBHID", or a disconnected program, gives back the 76
        ' spaces unchanged; when disconnected the flag is not touched.
        Dim Enviado_Datos_Leido() As Byte = System.Text.Encoding.Default.GetBytes(Space(76))
        If Not SW_CONECTADO Then Return Enviado_Datos_Leido
        While SEMAFORO = "ROJO" : Esperar(1) : End While
        SEMAFORO = "ROJO"
        ' The flag is given back even when the write throws (a site whose panel can't be
        ' reached): left "ROJO", the caller's retry would wait for it forever.
        Try
            If TIPO_CONEXION = "USB" Then Enviado_Datos_Leido = Grabar_Datos_Usb(Sitio, Mensaje_Datos)
            If TIPO_CONEXION = "IP" Then Enviado_Datos_Leido = Grabar_Datos_IP(Sitio, Mensaje_Datos)
            If TIPO_CONEXION = "USBHID" Then Enviado_Datos_Leido = Grabar_Datos_UsbHID(Sitio, Mensaje_Datos)
        Finally
            SEMAFORO = "VERDE"
        End Try
        Return Enviado_Datos_Leido
    End Function

    Public Function Grabar_Datos_UsbHID(ByVal Sitio As Integer, ByVal Mensaje_Datos As String) As Byte()
        ' Finds the site's HID device by vendor id 0x04D8 and the product id in xIden, sends the
        ' frame as one or two reports and reads one or two replies into a 152-byte buffer. The
        ' device is opened and closed within each call, since every handle here is a local
        ' variable.
        Dim Linea_Leer As Byte() = New Byte(128) {}
        Dim myDataAdapterx As New OleDbDataAdapter
        Dim dataSetx As New DataSet
        Dim cn As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim SQL1 As String
        Dim Transformado(8200) As Byte
        Dim Enviado_Datos_Leido() As Byte
        Dim vIdent As String
        Dim dr As System.Data.DataRow
        Dim Hid_Device01 As HidDevice = Nothing
        Dim Hid_Device02 As HidDevice = Nothing
        Dim Hid_Device03 As HidDevice = Nothing
        Dim Hid_Device04 As HidDevice = Nothing
        Dim Hid_Devices As HidDevice()

        Dim Entrada1, Entrada2 As HidDeviceData
        Dim I As Integer
        Dim Enviado_Datos_Grabados() As Byte
        Dim Cuantas As Integer
        Dim Leer_Mensaje(75) As Byte


        On Error GoTo Salir
        ' Default result for a missing site row, an absent device or any runtime error.
        Enviado_Datos_Leido = System.Text.Encoding.Default.GetBytes(Space(76))
        cn.Open()
        SQL1 = "Select * from FSites Where xSite = ?"
        myDataAdapterx = New OleDb.OleDbDataAdapter(SQL1, cn)
        dataSetx.Clear()
        myDataAdapterx.SelectCommand.CommandText = SQL1
        myDataAdapterx.SelectCommand.Parameters.AddWithValue("@xSite", Sitio)
        myDataAdapterx.Fill(dataSetx)
        cn.Close()
        If dataSetx.Tables(0).Rows.Count = 0 Then
            Return Enviado_Datos_Leido
        End If
        dr = dataSetx.Tables(0).Rows(0)
        vIdent = Trim(Validar(dr("xIden")))

        ' xIden is read as hex text, so "003F" gives product id 0x3F; an empty or non-hex value
        ' raises an error and the call returns 76 spaces. The first matching device is used.
        Hid_Devices = HidDevices.Enumerate(CInt("&H" & "04D8"), CInt("&H" & vIdent))
        If Hid_Devices.Length > 0 Then
        Else
            Return Enviado_Datos_Leido
        End If

        Traza("UsbHID 1:      " & Format(Sitio, "00") & "      " & Convertir_Datos_Bloque(Mensaje_Datos))

        ' Sites 1 to 3 each use their own variable, and every site above 3 shares Hid_Device04.
        If Sitio = 1 Then
            Hid_Device01 = Hid_Devices(0)
            Hid_Device01.MonitorDeviceEvents = True
        End If
        If Sitio = 2 Then
            Hid_Device02 = Hid_Devices(0)
            Hid_Device02.MonitorDeviceEvents = True
        End If
        If Sitio = 3 Then
            Hid_Device03 = Hid_Devices(0)
            Hid_Device03.MonitorDeviceEvents = True
        End If
        If Sitio > 3 Then
            Hid_Device04 = Hid_Devices(0)
            Hid_Device04.MonitorDeviceEvents = True
        End If

        If Sitio = 1 Then
            If Not Hid_Device01.IsOpen Then
                Hid_Device01.OpenDevice(HidDevice.DeviceMode.Overlapped, HidDevice.DeviceMode.NonOverlapped)
            End If
        End If
        If Sitio = 2 Then
            If Not Hid_Device02.IsOpen Then
                Hid_Device02.OpenDevice(HidDevice.DeviceMode.Overlapped, HidDevice.DeviceMode.NonOverlapped)
            End If
        End If
        If Sitio = 3 Then
            If Not Hid_Device03.IsOpen Then
                Hid_Device03.OpenDevice(HidDevice.DeviceMode.Overlapped, HidDevice.DeviceMode.NonOverlapped)
            End If
        End If
        If Sitio > 3 Then
            If Not Hid_Device04.IsOpen Then
                Hid_Device04.OpenDevice(HidDevice.DeviceMode.Overlapped, HidDevice.DeviceMode.NonOverlapped)
            End If
        End If

        Enviado_Datos_Grabados = System.Text.Encoding.Default.GetBytes(Mensaje_Datos)

        ' Space for two 64-byte replies, at offsets 0 and 64; positions no reply reaches stay
        ' spaces.
        Linea_Leer = System.Text.Encoding.Default.GetBytes(Space(152))
        ' Each report goes in a 76-byte buffer with byte 0 set to 0 and data from byte 1. Frames
        ' under 64 bytes go as one report; longer ones go as bytes 0–63, then the rest. A 70-byte
        ' frame sends its last six bytes in positions 1–6 of the second report, which still holds
        ' bytes from the first report after them. A frame longer than 139 bytes overruns the
        ' buffer and takes the error path.
        If Enviado_Datos_Grabados.Length < 64 Then
            Leer_Mensaje(0) = 0
            For I = 0 To Enviado_Datos_Grabados.Length - 1
                Leer_Mensaje(I + 1) = Enviado_Datos_Grabados(I)
            Next

            Traza("UsbHID 2:      " & Format(Sitio, "00") & "   " & Convertir_Datos_BloqueB(Leer_Mensaje))
            If Sitio = 1 Then Hid_Device01.Write(Leer_Mensaje)
            If Sitio = 2 Then Hid_Device02.Write(Leer_Mensaje)
            If Sitio = 3 Then Hid_Device03.Write(Leer_Mensaje)
            If Sitio > 3 Then Hid_Device04.Write(Leer_Mensaje)
        Else
            Leer_Mensaje(0) = 0
            For I = 0 To 63
                Leer_Mensaje(I + 1) = Enviado_Datos_Grabados(I)
            Next

            Traza("UsbHID 2.1:    " & Format(Sitio, "00") & "   " & Convertir_Datos_BloqueB(Leer_Mensaje))
            If Sitio = 1 Then Hid_Device01.Write(Leer_Mensaje)
            If Sitio = 2 Then Hid_Device02.Write(Leer_Mensaje)
            If Sitio = 3 Then Hid_Device03.Write(Leer_Mensaje)
            If Sitio > 3 Then Hid_Device04.Write(Leer_Mensaje)

            Leer_Mensaje(0) = 0
            For I = 64 To Enviado_Datos_Grabados.Length - 1
                Leer_Mensaje(I + 1 - 64) = Enviado_Datos_Grabados(I)
            Next

            Traza("UsbHID 2.2:    " & Format(Sitio, "00") & "   " & Convertir_Datos_BloqueB(Leer_Mensaje))
            If Sitio = 1 Then Hid_Device01.Write(Leer_Mensaje)
            If Sitio = 2 Then Hid_Device02.Write(Leer_Mensaje)
            If Sitio = 3 Then Hid_Device03.Write(Leer_Mensaje)
            If Sitio > 3 Then Hid_Device04.Write(Leer_Mensaje)

        End If

        ' Two replies are read for frames over 64 characters and for any "@WB" frame, whose reply
        ' Grabar_Bloque compares with the whole frame.
        Cuantas = 1
        If Len(Mensaje_Datos) > 64 Then Cuantas = 2
        If Mid$(Mensaje_Datos, 1, 3) = "@WB" Then Cuantas = 2
        'Lee el dato leído
        If Sitio = 1 Then Entrada1 = Hid_Device01.Read(TIEMPO_ESPERA_USBHID)
        If Sitio = 2 Then Entrada1 = Hid_Device02.Read(TIEMPO_ESPERA_USBHID)
        If Sitio = 3 Then Entrada1 = Hid_Device03.Read(TIEMPO_ESPERA_USBHID)
        If Sitio > 3 Then Entrada1 = Hid_Device04.Read(TIEMPO_ESPERA_USBHID)
        If Cuantas = 2 Then
            If Sitio = 1 Then Entrada2 = Hid_Device01.Read(TIEMPO_ESPERA_USBHID)
            If Sitio = 2 Then Entrada2 = Hid_Device02.Read(TIEMPO_ESPERA_USBHID)
            If Sitio = 3 Then Entrada2 = Hid_Device03.Read(TIEMPO_ESPERA_USBHID)
            If Sitio > 3 Then Entrada2 = Hid_Device04.Read(TIEMPO_ESPERA_USBHID)
        End If

        ' Byte 0 of each reply is skipped; the first reply fills from offset 0 and the second from
        ' offset 64.
        For I = 1 To Entrada1.Data.Length - 1
            Linea_Leer(I - 1) = Entrada1.Data(I)
        Next
        If Cuantas = 2 Then
            For I = 1 To Entrada2.Data.Length - 1
                Linea_Leer(I - 1 + 64) = Entrada2.Data(I)
            Next
        End If
        Traza("UsbHID 3.x:    " & Format(Sitio, "00") & "      " & Convertir_Datos_BloqueB(Linea_Leer))

        ' The caller gets the whole 152-byte buffer, not 76 bytes as on the other paths.
        Transformado = Linea_Leer
        Enviado_Datos_Leido = Transformado

        ' Monitoring is stopped and the device closed, so the next call enumerates and opens it
        ' again.
        If Sitio = 1 Then
            Hid_Device01.MonitorDeviceEvents = False
            Hid_Device01.CloseDevice()
            Hid_Device01 = Nothing
        End If
        If Sitio = 2 Then
            Hid_Device02.MonitorDeviceEvents = False
            Hid_Device02.CloseDevice()
            Hid_Device02 = Nothing
        End If
        If Sitio = 3 Then
            Hid_Device03.MonitorDeviceEvents = False
            Hid_Device03.CloseDevice()
            Hid_Device03 = Nothing
        End If
        If Sitio > 3 Then
            Hid_Device04.MonitorDeviceEvents = False
            Hid_Device04.CloseDevice()
            Hid_Device04 = Nothing
        End If
        Return Enviado_Datos_Leido
Salir:
        ' Error path: stops event monitoring on any handle already taken and gives back 76 spaces.
        If Not Hid_Device01 Is Nothing Then Hid_Device01.MonitorDeviceEvents = False
        If Not Hid_Device02 Is Nothing Then Hid_Device02.MonitorDeviceEvents = False
        If Not Hid_Device03 Is Nothing Then Hid_Device03.MonitorDeviceEvents = False
        If Not Hid_Device04 Is Nothing Then Hid_Device04.MonitorDeviceEvents = False
        Return System.Text.Encoding.Default.GetBytes(Space(76))
    End Function

    Public Function Grabar_Datos_IP_Lector(ByVal Sitio As Integer, ByVal Periferico As Double, ByVal Mensaje_Datos As String) As Byte()
        ' Opens the connection for the reader given by Periferico through Abrir_Puerto_IP_Lector,
        ' writes the frame on tcpClient901 and polls for a reply as Grabar_Datos_IP does.
        Dim Enviado_Datos_Leido() As Byte = System.Text.Encoding.Default.GetBytes(Space(76))
        Dim Espacio_Mensaje() As Byte
        Dim Bytes() As Byte
        Dim Conteo As Integer
        Dim Milisegundo As Double
        Dim Lectura As NetworkStream

        ' The stream below is taken from tcpClient901, which this call is expected to connect.
        Call Abrir_Puerto_IP_Lector(Sitio, Periferico)

        Lectura = tcpClient901.GetStream()
        If Lectura.CanWrite And Lectura.CanRead Then
            Bytes = System.Text.Encoding.Default.GetBytes(Mensaje_Datos)

            Lectura.Write(Bytes, 0, Bytes.Length)
            Espacio_Mensaje = New Byte((76) - 1) {}
            '--------------------------------------------------------------
            Conteo = 0
            Milisegundo = 0

            Do While True
                Conteo = Conteo + 1
                If Conteo > 100 Then Exit Do

                Milisegundo = Milisegundo + 10
                If Milisegundo > 1000 Then Milisegundo = 1000
                If Milisegundo <> 0 Then System.Threading.Thread.Sleep(Milisegundo)
                If Lectura.DataAvailable Then
                    Leer_Completo(Lectura, Espacio_Mensaje, Mensaje_Datos)
                    Enviado_Datos_Leido = Espacio_Mensaje
                    Exit Do
                End If
            Loop
        End If
        Return Enviado_Datos_Leido
    End Function

    Public Function Grabar_Datos_IP(ByVal Sitio As Integer, ByVal Mensaje_Datos As String) As Byte()
        ' Writes the frame on the site's TCP connection and polls for a reply. If no data arrives,
        ' or the stream cannot both read and write, the 76 spaces are returned.
        Dim Enviado_Datos_Leido() As Byte = System.Text.Encoding.Default.GetBytes(Space(76))
        Dim Espacio_Mensaje() As Byte
        Dim Bytes() As Byte
        Dim Conteo As Integer
        Dim Milisegundo As Double
        Dim Lectura As NetworkStream

        Call Abrir_Puerto_IP(Sitio)

        ' Sites 1 to 16 map to tcpClient01 to tcpClient16; any other site leaves Lectura unset, so
        ' the CanWrite test below raises an error, which reaches the caller after Grabar_Datos
        ' gives back the flag.
        If Sitio = 1 Then Lectura = tcpClient01.GetStream()
        If Sitio = 2 Then Lectura = tcpClient02.GetStream()
        If Sitio = 3 Then Lectura = tcpClient03.GetStream()
        If Sitio = 4 Then Lectura = tcpClient04.GetStream()
        If Sitio = 5 Then Lectura = tcpClient05.GetStream()
        If Sitio = 6 Then Lectura = tcpClient06.GetStream()
        If Sitio = 7 Then Lectura = tcpClient07.GetStream()
        If Sitio = 8 Then Lectura = tcpClient08.GetStream()
        If Sitio = 9 Then Lectura = tcpClient09.GetStream()
        If Sitio = 10 Then Lectura = tcpClient10.GetStream()
        If Sitio = 11 Then Lectura = tcpClient11.GetStream()
        If Sitio = 12 Then Lectura = tcpClient12.GetStream()
        If Sitio = 13 Then Lectura = tcpClient13.GetStream()
        If Sitio = 14 Then Lectura = tcpClient14.GetStream()
        If Sitio = 15 Then Lectura = tcpClient15.GetStream()
        If Sitio = 16 Then Lectura = tcpClient16.GetStream()

        If Lectura.CanWrite And Lectura.CanRead Then
            Bytes = System.Text.Encoding.Default.GetBytes(Mensaje_Datos)

            Lectura.Write(Bytes, 0, Bytes.Length)
            Espacio_Mensaje = New Byte((76) - 1) {}
            '--------------------------------------------------------------
            Conteo = 0
            Milisegundo = 0

            ' Polling backs off by 10 ms per try: 10, 20, up to 1000 ms on the 100th try, which is
            ' the last. With no reply the wait totals 10 × (1+2+…+100) = 50,500 ms, about 50
            ' seconds. The first time data is available, Leer_Completo fills the 76-byte buffer
            ' and the loop ends.
            Do While True
                Conteo = Conteo + 1
                If Conteo > 100 Then Exit Do

                Milisegundo = Milisegundo + 10
                If Milisegundo > 1000 Then Milisegundo = 1000
                If Milisegundo <> 0 Then System.Threading.Thread.Sleep(Milisegundo)
                If Lectura.DataAvailable Then
                    Leer_Completo(Lectura, Espacio_Mensaje, Mensaje_Datos)
                    Enviado_Datos_Leido = Espacio_Mensaje
                    Exit Do
                End If
            Loop
            '--------------------------------------------------------------
        End If
        Return Enviado_Datos_Leido
    End Function

    Public Function Grabar_Datos_Usb(ByVal Sitio As Integer, ByVal Mensaje_Datos As String) As Byte()
        ' Writes the frame to the WinUSB bulk-out pipe and reads up to 76 bytes from the bulk-in
        ' pipe of the single shared myWinUsbDevice, so Sitio is not used here.
        Dim Enviado_Datos_Grabados() As Byte
        Dim Enviado_Datos_Leido() As Byte
        Dim Tamaño_Mensaje As UInteger
        Dim TamanoLeer As UInteger
        Dim Leidos As UInteger
        Dim Escritos As UInteger
        Dim Espacio As String

        Espacio = ""
        TamanoLeer = 76
        Enviado_Datos_Leido = System.Text.Encoding.Default.GetBytes(Space(76))

        Enviado_Datos_Grabados = System.Text.Encoding.Default.GetBytes(Mensaje_Datos)
        Enviado_Datos_Leido = System.Text.Encoding.Default.GetBytes(Space(76))
        Tamaño_Mensaje = Convert.ToUInt32(Enviado_Datos_Grabados.Length)
        ' Neither call's return value nor the byte counts in Escritos and Leidos are checked; the
        ' result is whatever the read buffer holds afterwards, with positions the read did not
        ' fill still spaces.
        If WinUsbDemo.WinUsbDevice.WinUsb_WritePipe(myWinUsbDevice.myDevInfo.winUsbHandle, myWinUsbDevice.myDevInfo.bulkOutPipe, Enviado_Datos_Grabados, Tamaño_Mensaje, Escritos, IntPtr.Zero) Then
        End If
        ' The write buffer is reused as the 76-byte read buffer, preset to spaces.
        Enviado_Datos_Grabados = System.Text.Encoding.Default.GetBytes(Space(76))

        If WinUsbDemo.WinUsbDevice.WinUsb_ReadPipe(myWinUsbDevice.myDevInfo.winUsbHandle, myWinUsbDevice.myDevInfo.bulkInPipe, Enviado_Datos_Grabados, TamanoLeer, Leidos, IntPtr.Zero) Then
        End If

        Enviado_Datos_Leido = Enviado_Datos_Grabados
        Return Enviado_Datos_Leido
    End Function

    ''' <summary>
    ''' Each of the three relay subs passes Manipular_Rele a two-letter action code: "AP" here, "AR"
    ''' in Accionar_Rele and "AN" in Activar_Normal_Rele.
    ''' </summary>
    Public Sub Activar_Permanente_Rele(ByVal Sitio As String, ByVal Periferico As Integer, ByVal Rele As Integer)
        Manipular_Rele(Sitio, Periferico, Rele, "AP")
    End Sub

    Public Sub Accionar_Rele(ByVal Sitio As String, ByVal Periferico As Integer, ByVal Rele As Integer)
        Manipular_Rele(Sitio, Periferico, Rele, "AR")
    End Sub

    Public Sub Activar_Normal_Rele(ByVal Sitio As String, ByVal Periferico As Integer, ByVal Rele As Integer)
        Manipular_Rele(Sitio, Periferico, Rele, "AN")
    End Sub
End Module
