' Exchanges framed commands with site devices over WinUSB, USB HID or TCP, chosen by
' TIPO_CONEXION. Each public operation first loads the site's FSites row. It then builds a frame
' from a command prefix beginning with "@", four characters condensed from Encriptar_Comunicacion
' output, two from the central code and any arguments. The frame goes to Leer_Datos or
' Grabar_Datos, which wait on and take the shared SEMAFORO flag, call the transport for the
' connection type and release the flag. Transport failures return as byte frames starting with
' "@E" or "NOIP", and callers branch on those prefixes; TCP sessions persist in sixteen
' module-level clients picked by site number.
Imports System.Text
Imports HIDLibrary

Module LorviVelF
    ''' <summary>
    ''' Fixed TCP port that Leer_Datos_IP_Anterior uses in place of the port stored for the site;
    ''' the other TCP paths take xPortIP from the FSites row.
    ''' </summary>
    Public Const PUERTO_COMUNICACION = 19760

    ''' <summary>
    ''' A 65536-byte image indexed 0 to TOPE_MEMORIA; at the 64 bytes per block used by Leer_Bloque
    ''' and Convertir_A_Bloque it spans blocks 0 to 1023.
    ''' </summary>
    Public Bloque_Memoria(0 To 65535) As Byte
    Public Bloque_MemoriaUSB(0 To 65535) As Integer

    Public Const TOPE_MEMORIA = 65535
    Public Const TOPE_ERRORES_COMUNICACIONES = 4
    ''' <summary>
    ''' Set False at the start of each Grabar_Bloque call and True when that call gives up, either
    ''' after 50 unconfirmed writes or after its error handler runs out of retries; callers read it
    ''' after the call returns.
    ''' </summary>
    Public Error_Grabar_Datos As Boolean

    Public Const ACTION_STOP = 0
    Public Const ACTION_LIVE = 1
    Public Const ACTION_PLAYBACK = 2
    Public Const PB_ACTION_STOP = 0
    Public Const PB_ACTION_PLAY = 1
    Public Const PB_ACTION_FORWARD = 2
    Public Const PB_ACTION_REVERSE = 3
    Public Const PB_ACTION_NEXT_IMAGE = 4
    Public Const PB_ACTION_PAUSE = 5
    ''' <summary>
    ''' Result flag of Abrir_Puerto_IP: cleared on entry and set when the connect fails twice, or
    ''' fails before the retry counter is set. Leer_Datos_IP reads it right after the call to decide
    ''' whether to return a NOIP frame.
    ''' </summary>
    Public Sw_Error_Abrir_Puerto As Boolean

    ''' <summary>
    ''' Timeout in milliseconds passed to HidDevice.Read, so each input report waits up to 8000 ms
    ''' and a two-report reply can take up to 16 s.
    ''' </summary>
    Public Const TIEMPO_ESPERA_USBHID = 8 * 1000

    ''' <summary>
    ''' One persistent client per site number 1 to 16, connected on demand by Abrir_Puerto_IP and
    ''' kept open across calls. After a failed connect the client is closed and replaced with a new
    ''' instance, because a closed TcpClient cannot connect again. Site numbers outside 1 to 16 have
    ''' no client.
    ''' </summary>
    Public tcpClient01 As New System.Net.Sockets.TcpClient
    Public tcpClient02 As New System.Net.Sockets.TcpClient
    Public tcpClient03 As New System.Net.Sockets.TcpClient
    Public tcpClient04 As New System.Net.Sockets.TcpClient
    Public tcpClient05 As New System.Net.Sockets.TcpClient
    Public tcpClient06 As New System.Net.Sockets.TcpClient
    Public tcpClient07 As New System.Net.Sockets.TcpClient
    Public tcpClient08 As New System.Net.Sockets.TcpClient
    Public tcpClient09 As New System.Net.Sockets.TcpClient
    Public tcpClient10 As New System.Net.Sockets.TcpClient
    Public tcpClient11 As New System.Net.Sockets.TcpClient
    Public tcpClient12 As New System.Net.Sockets.TcpClient
    Public tcpClient13 As New System.Net.Sockets.TcpClient
    Public tcpClient14 As New System.Net.Sockets.TcpClient
    Public tcpClient15 As New System.Net.Sockets.TcpClient
    Public tcpClient16 As New System.Net.Sockets.TcpClient

    Public Function Leer_Estado_Reles(ByVal Sitio As Integer) As String
        Dim bdMDB As New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
        Dim ADOOrdenCampos As New System.Data.OleDb.OleDbDataAdapter
        Dim DataSetOrdenCampos As New Data.DataSet
        Dim Consulta_SQL As String
        Dim Datos_Celda As String
        Dim Datos_Recibidos() As Byte
        Dim Codigo_Central As String
        Dim Codigo_Sitio As String
        Dim mensaje_envio As String
        Dim cadena_encriptada As String

        ' Any exception jumps to the label that closes the connection and reports through
        ' Visualizar_Error. If it fires before the function value is set to the empty string, the
        ' caller receives Nothing.
        On Error GoTo ERR_Leer_Estado_Reles

        ' Abrimos la Base de Datos
        bdMDB.Open()

        '
        ' Ordenes --------------------------------------------------------------
        '
        ' Leemos la informacion de las Ordenes
        '
        Consulta_SQL = "Select * from FSites Where xSite = " & Sitio
        ' Sitio is an Integer here, so the concatenated query text holds plain digits; only the
        ' first matching row is used.
        ADOOrdenCampos = New System.Data.OleDb.OleDbDataAdapter(Consulta_SQL, bdMDB)

        ' Nos aseguramos que el Dataset está vacío:
        DataSetOrdenCampos.Clear()

        ADOOrdenCampos.SelectCommand.CommandText = Consulta_SQL
        ' Cargamos el dateset con el resutlado de la consulta.
        ADOOrdenCampos.Fill(DataSetOrdenCampos)

        ' Cerramos la Base de Datos
        bdMDB.Close()

        Dim TRegistro As DataRow
        TRegistro = Nothing

        Leer_Estado_Reles = ""

        ' Zero rows leaves the function value as the empty string just assigned, and no frame is
        ' sent.
        If DataSetOrdenCampos.Tables(0).Rows.Count = 0 Then
            Exit Function
        End If

        TRegistro = DataSetOrdenCampos.Tables(0).Rows(0)

        ' Codigo_Central supplies characters 1 to 4 of the frame and, together with Codigo_Sitio,
        ' feeds Encriptar_Comunicacion.
        Codigo_Central = Trim(Validar(TRegistro.Item("xCodC")))
        Codigo_Sitio = Trim(Validar(TRegistro.Item("xCodS")))

        mensaje_envio = ""
        Datos_Celda = ""

        ' Only characters 1 to 8 of the result are used below.
        cadena_encriptada = Encriptar_Comunicacion(Codigo_Sitio, Codigo_Central)

        ' Pasamos el número de orden y lo encriptamos

        Datos_Celda = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 1, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 2, 1))))
        ' Each pair of characters goes through Pasar_A_Binario, the two results are concatenated
        ' and Pasar_Bits_A_Numero turns them into one character, so characters 1-8 of
        ' cadena_encriptada become four frame characters.
        Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 3, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 4, 1))))
        Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 5, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 6, 1))))
        Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 7, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 8, 1))))

        ' The same pairing turns characters 1-4 of the central code into two frame characters.
        mensaje_envio = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo_Central, 1, 1)) & Pasar_A_Binario(Mid(Codigo_Central, 2, 1))))
        mensaje_envio = mensaje_envio & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo_Central, 3, 1)) & Pasar_A_Binario(Mid(Codigo_Central, 4, 1))))

        ' The frame is 11 characters: three for the prefix, four header, two central code and two
        ' nulls. Leer_Datos accepts a reply only when its first 11 bytes repeat these, and a
        ' WinUSB read of an "@RO" request takes 65 bytes instead of 76.
        mensaje_envio = "@RO" & Datos_Celda & mensaje_envio & vbNullChar & vbNullChar

        ' A failed exchange comes back as a frame starting with "@E6", which is decoded and
        ' returned like any reply.
        Datos_Recibidos = Leer_Datos(Sitio, mensaje_envio)

        ' En caso de no error, se aceptan los datos leídos:
        Return Encoding.Default.GetString(Datos_Recibidos)

' Reached only by an exception, since the Return above leaves first; calling Close on an
' OleDbConnection that is already closed does not raise.
ERR_Leer_Estado_Reles:
        bdMDB.Close()
        Call Visualizar_Error("LorviVelF Leer_Estado_Reles")
        Exit Function

    End Function

    Public Function Leer_Estado_Entradas(ByVal Sitio As Integer) As String
        Dim bdMDB As New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
        Dim ADOOrdenCampos As New System.Data.OleDb.OleDbDataAdapter
        Dim DataSetOrdenCampos As New Data.DataSet
        Dim Consulta_SQL As String
        Dim Datos_Celda As String
        Dim Datos_Recibidos() As Byte
        Dim Codigo_Central As String
        Dim Codigo_Sitio As String
        Dim mensaje_envio As String
        Dim cadena_encriptada As String

        ' Errors close the connection and report through Visualizar_Error; the caller then gets ""
        ' or Nothing, depending on whether the function value was already set.
        On Error GoTo ERR_Leer_Estado_Entradas

        ' Abrimos la Base de Datos
        bdMDB.Open()

        '
        ' Ordenes --------------------------------------------------------------
        '
        ' Leemos la informacion de las Ordenes
        '
        Consulta_SQL = "Select * from FSites Where xSite = " & Sitio
        ADOOrdenCampos = New System.Data.OleDb.OleDbDataAdapter(Consulta_SQL, bdMDB)

        ' Nos aseguramos que el Dataset está vacío:
        DataSetOrdenCampos.Clear()

        ADOOrdenCampos.SelectCommand.CommandText = Consulta_SQL
        ' Cargamos el dateset con el resutlado de la consulta.
        ADOOrdenCampos.Fill(DataSetOrdenCampos)

        ' Cerramos la Base de Datos
        bdMDB.Close()

        Dim TRegistro As DataRow
        TRegistro = Nothing

        Leer_Estado_Entradas = ""

        ' As in Leer_Estado_Reles, no site row returns the empty string without sending anything.
        If DataSetOrdenCampos.Tables(0).Rows.Count = 0 Then
            Exit Function
        End If

        TRegistro = DataSetOrdenCampos.Tables(0).Rows(0)

        Codigo_Central = Trim(Validar(TRegistro.Item("xCodC")))
        Codigo_Sitio = Trim(Validar(TRegistro.Item("xCodS")))

        mensaje_envio = ""
        Datos_Celda = ""

        cadena_encriptada = Encriptar_Comunicacion(Codigo_Sitio, Codigo_Central)

        ' Pasamos el número de orden y lo encriptamos

        Datos_Celda = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 1, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 2, 1))))
        Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 3, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 4, 1))))
        Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 5, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 6, 1))))
        Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 7, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 8, 1))))

        mensaje_envio = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo_Central, 1, 1)) & Pasar_A_Binario(Mid(Codigo_Central, 2, 1))))
        mensaje_envio = mensaje_envio & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo_Central, 3, 1)) & Pasar_A_Binario(Mid(Codigo_Central, 4, 1))))

        ' Same 11-character layout as the "@RO" frame; only the prefix differs.
        mensaje_envio = "@RI" & Datos_Celda & mensaje_envio & vbNullChar & vbNullChar

        Datos_Recibidos = Leer_Datos(Sitio, mensaje_envio)

        ' En caso de no error, se aceptan los datos leídos:
        Return Encoding.Default.GetString(Datos_Recibidos)

ERR_Leer_Estado_Entradas:
        bdMDB.Close()
        Call Visualizar_Error("LorviVelF Leer_Estado_Entradas")
        Exit Function
    End Function

    Public Function Leer_Fecha_Hora(ByVal Sitio As Integer) As String
        Dim bdMDB As New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
        Dim ADOOrdenCampos As New System.Data.OleDb.OleDbDataAdapter
        Dim DataSetOrdenCampos As New Data.DataSet
        Dim Consulta_SQL As String
        Dim Datos_Celda As String
        Dim Datos_Recibidos() As Byte
        Dim Codigo_Central As String
        Dim Codigo_Sitio As String
        Dim mensaje_envio As String
        Dim cadena_encriptada As String
        Dim StrTexAuxiliar As String

        ' Errors close the connection, report through Visualizar_Error and return "" or Nothing,
        ' depending on whether the function value was already set.
        On Error GoTo ERR_Leer_Fecha_Hora

        ' Abrimos la Base de Datos
        bdMDB.Open()

        '
        ' Ordenes --------------------------------------------------------------
        '
        ' Leemos la informacion de las Ordenes
        '
        Consulta_SQL = "Select * from FSites Where xSite = " & Sitio
        ADOOrdenCampos = New System.Data.OleDb.OleDbDataAdapter(Consulta_SQL, bdMDB)

        ' Nos aseguramos que el Dataset está vacío:
        DataSetOrdenCampos.Clear()

        ADOOrdenCampos.SelectCommand.CommandText = Consulta_SQL
        ' Cargamos el dateset con el resutlado de la consulta.
        ADOOrdenCampos.Fill(DataSetOrdenCampos)

        ' Cerramos la Base de Datos
        bdMDB.Close()

        Dim TRegistro As DataRow
        TRegistro = Nothing

        Leer_Fecha_Hora = ""

        If DataSetOrdenCampos.Tables(0).Rows.Count = 0 Then
            Exit Function
        End If

        TRegistro = DataSetOrdenCampos.Tables(0).Rows(0)

        Codigo_Central = Trim(Validar(TRegistro.Item("xCodC")))
        Codigo_Sitio = Trim(Validar(TRegistro.Item("xCodS")))

        mensaje_envio = ""
        Datos_Celda = ""

        cadena_encriptada = Encriptar_Comunicacion(Codigo_Sitio, Codigo_Central)

        ' Pasamos el número de orden y lo encriptamos

        Datos_Celda = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 1, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 2, 1))))
        Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 3, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 4, 1))))
        Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 5, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 6, 1))))
        Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 7, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 8, 1))))

        mensaje_envio = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo_Central, 1, 1)) & Pasar_A_Binario(Mid(Codigo_Central, 2, 1))))
        mensaje_envio = mensaje_envio & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo_Central, 3, 1)) & Pasar_A_Binario(Mid(Codigo_Central, 4, 1))))

        ' Same layout as "@RO", with two trailing nulls; over WinUSB the reply is read as 65
        ' bytes, which covers indexes 0-16 used below.
        mensaje_envio = "@EE" & Datos_Celda & mensaje_envio & vbNullChar & vbNullChar

        Datos_Recibidos = Leer_Datos(Sitio, mensaje_envio)

        ' Indexes 0 to 10 are the echoed header, so the date and time payload starts at index 11.
        If Chr(Datos_Recibidos(0)) & Chr(Datos_Recibidos(1)) & Chr(Datos_Recibidos(2)) = "@EE" Then

            ' Example: bytes &H07, &H03, &H24 at indexes 11-13 give "07/03/24"; Hex drops the
            ' leading zero of &H07 and Format "00" restores it.
            StrTexAuxiliar = Format(Valor(Hex(Datos_Recibidos(11))), "00") & "/"
            StrTexAuxiliar = StrTexAuxiliar & Format(Valor(Hex(Datos_Recibidos(12))), "00") & "/"
            StrTexAuxiliar = StrTexAuxiliar & Format(Valor(Hex(Datos_Recibidos(13))), "00")

            StrTexAuxiliar = StrTexAuxiliar & " " & Format(Valor(Hex(Datos_Recibidos(14))), "00") & ":"
            StrTexAuxiliar = StrTexAuxiliar & Format(Valor(Hex(Datos_Recibidos(15))), "00") & ":"
            StrTexAuxiliar = StrTexAuxiliar & Format(Valor(Hex(Datos_Recibidos(16))), "00")

            Leer_Fecha_Hora = StrTexAuxiliar

        End If

        ' An "@E6" reply from Leer_Datos matches none of these checks, so the function returns ""
        ' without any message.
        If Chr(Datos_Recibidos(0)) & Chr(Datos_Recibidos(1)) & Chr(Datos_Recibidos(2)) = "@E1" Then
            MsgBox(Mensaje("USB", 5))
        End If

        If Chr(Datos_Recibidos(0)) & Chr(Datos_Recibidos(1)) & Chr(Datos_Recibidos(2)) = "@E2" Then
            MsgBox(Mensaje("USB", 22))
        End If

        ' Keeps the successful path from falling into the error label.
        Exit Function
ERR_Leer_Fecha_Hora:
        bdMDB.Close()
        Call Visualizar_Error("LorviVelF Leer_Fecha_Hora")
        Exit Function
    End Function

    Public Sub Leer_Bloque(ByVal Sitio As Double, ByVal Numero_Bloque As Double, ByRef Bloque As String)
        Dim bdMDB As New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
        Dim ADOOrdenCampos As New System.Data.OleDb.OleDbDataAdapter
        Dim DataSetOrdenCampos As New Data.DataSet
        Dim Consulta_SQL As String
        Dim Datos_Celda As String
        Dim Datos_Recibidos() As Byte
        Dim Codigo_Central As String
        Dim Codigo_Sitio As String
        Dim mensaje_envio As String
        Dim cadena_encriptada As String
        Dim ContErrorLectura As Integer
        Dim Bloque_Ass_Hex As String
        Dim Proceso As String

        ' The handler resumes the failing statement after Esperar(1), up to 14 times, and Proceso
        ' records which stage failed for the trace.
        On Error GoTo ERRLeer_Bloque

        ContErrorLectura = 0

        ' Abrimos la Base de Datos
        Proceso = "01"
        bdMDB.Open()

        '
        ' Ordenes --------------------------------------------------------------
        '
        ' Leemos la informacion de las Ordenes
        '
        Proceso = "02"
        Consulta_SQL = "Select * from FSites Where xSite = " & Sitio
        ADOOrdenCampos = New System.Data.OleDb.OleDbDataAdapter(Consulta_SQL, bdMDB)

        ' Nos aseguramos que el Dataset está vacío:
        Proceso = "03"
        DataSetOrdenCampos.Clear()

        ADOOrdenCampos.SelectCommand.CommandText = Consulta_SQL
        ' Cargamos el dateset con el resutlado de la consulta.
        ADOOrdenCampos.Fill(DataSetOrdenCampos)

        ' Cerramos la Base de Datos
        bdMDB.Close()

        Proceso = "04"

        ' Sentinel for the early exit below; overwritten with the padded block number and then the
        ' reply once the frame is built.
        Bloque = "ERROR"

        ' Tested after Bloque is set, so an unknown site returns "ERROR" rather than the caller's
        ' original value.
        If DataSetOrdenCampos.Tables(0).Rows.Count = 0 Then
            Exit Sub
        End If

        Dim TRegistro As DataRow
        TRegistro = DataSetOrdenCampos.Tables(0).Rows(0)

        Codigo_Central = Trim(Validar(TRegistro.Item("xCodC")))
        Codigo_Sitio = Trim(Validar(TRegistro.Item("xCodS")))

        Proceso = "05"

        ' Iniciamos los parámetros de codificacion:
        ContErrorLectura = 0

        mensaje_envio = ""
        Datos_Celda = ""

        cadena_encriptada = Encriptar_Comunicacion(Codigo_Sitio, Codigo_Central)

        ' Pasamos el número de orden y lo encriptamos

        Datos_Celda = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 1, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 2, 1))))
        Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 3, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 4, 1))))
        Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 5, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 6, 1))))
        Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 7, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 8, 1))))

        mensaje_envio = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo_Central, 1, 1)) & Pasar_A_Binario(Mid(Codigo_Central, 2, 1))))
        mensaje_envio = mensaje_envio & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo_Central, 3, 1)) & Pasar_A_Binario(Mid(Codigo_Central, 4, 1))))

        ' The block number is padded to four digits and split into two pairs, each passed through
        ' Valor and read by Val as hex: block 1234 gives "12" and "34", sent as &H12 and &H34.
        ' Numbers above 9999 keep only their last four digits.
        Bloque = Right("0000" & Numero_Bloque, 4)
        Bloque_Ass_Hex = Chr(Val("&H" & Valor(Mid(Bloque, 1, 2)))) & Chr(Val("&H" & Valor(Mid(Bloque, 3, 2))))

        Proceso = "06"

        ' Se envia como cadena de caracteres: @RB(8 de contenedor) (Caracteres), el 3 se pasa a caracter porque representa pos.conten.
        mensaje_envio = "@RB" & Datos_Celda & mensaje_envio & Bloque_Ass_Hex

        ' Over USB HID an "@RB" request makes Leer_Datos_USBHID read two input reports; over
        ' WinUSB and TCP the reply must have byte 10 at index 75, or Leer_Datos resends it.
        Datos_Recibidos = Leer_Datos(Sitio, mensaje_envio)

        Proceso = "07"

        ' The Mid offsets below count one character per reply byte.
        Bloque = System.Text.Encoding.Default.GetString(Datos_Recibidos)

        Proceso = "08"

        ' Each error reply shows its own message and leaves the raw reply text in Bloque instead
        ' of "ERROR".
        If Mid(Bloque, 1, 3) = "@E1" Then
            MsgBox(Mensaje("Ctrl032", 51), MsgBoxStyle.Information, Mensaje("General", 5005) & " " & Sitio)
            Exit Sub
        End If

        If Mid(Bloque, 1, 3) = "@E2" Then
            MsgBox(Mensaje("Ctrl032", 52), MsgBoxStyle.Information, Mensaje("General", 5005) & " " & Sitio)
            Exit Sub
        End If

        If Mid(Bloque, 1, 3) = "@E3" Then
            MsgBox(Mensaje("Ctrl032", 53), MsgBoxStyle.Information, Mensaje("General", 5005) & " " & Sitio)
            Exit Sub
        End If

        If Mid(Bloque, 1, 3) = "@E4" Then
            MsgBox(Mensaje("Ctrl032", 56), MsgBoxStyle.Information, Mensaje("General", 5005) & " " & Sitio)
            Exit Sub
        End If

        If Mid(Bloque, 1, 3) = "@E5" Then
            MsgBox(Mensaje("Ctrl032", 57), MsgBoxStyle.Information, Mensaje("General", 5005) & " " & Sitio)
            Exit Sub
        End If

        If Mid(Bloque, 1, 3) = "@E6" Then
            MsgBox(Mensaje("Ctrl032", 58), MsgBoxStyle.Information, Mensaje("General", 5005) & " " & Sitio)
            Exit Sub
        End If

        ' This is the only reply check that resets Bloque to "ERROR"; Leer_Datos already turns
        ' NOIP answers from the IP and USB HID transports into "@E6".
        If Mid(Bloque, 1, 4) = "NOIP" Then
            MsgBox(Mensaje("Ctrl032", 51), MsgBoxStyle.Information, Mensaje("General", 5005) & " " & Sitio)
            Bloque = "ERROR"
            Exit Sub
        End If

        Proceso = "09"
        ' Skips the 11-byte echoed header (characters 1-11) and keeps characters 12-75, the reply
        ' bytes at indexes 11-74; byte 75, the line feed checked by Leer_Datos, is left out.
        Bloque = Mid(Bloque, 12, 64)
        Proceso = "10"

        Exit Sub

ERRLeer_Bloque:
        ' Resume re-runs the exact statement that failed, so a failure after sending can resend
        ' the frame. On the 15th error the connection is closed, Bloque becomes "ERROR" and the
        ' error is shown.
        ContErrorLectura = ContErrorLectura + 1
        If ContErrorLectura < 15 Then
            Traza("LorviVelF Leer_Bloque: Error Proceso: " & Proceso & " Contador_Errores: " & ContErrorLectura & " Err: " & Err.Number & "  " & Err.Description)
            Esperar(1)
            Resume
        End If

        bdMDB.Close()
        Bloque = "ERROR"
        Call Visualizar_Error("LorviVelF Leer_Bloque. Proceso: " & Proceso)
    End Sub

    Public Function Leer_Datos(ByVal Sitio As Object, ByVal Mensaje_Datos As Object) As Byte()
        Dim Buffer_Codificacion_ASCII As New System.Text.ASCIIEncoding
        Dim Buffer_USB_Entrada As Byte()
        Dim Datos_Devueltos As Byte()
        Dim Hay_Errores As Boolean
        Dim Sin_Datos() As Byte
        Dim Procesos As Integer

        Procesos = 0

        ' Each pass starts from 75 spaces, which is what is returned if no branch below replaces
        ' it.
        Do
            Buffer_USB_Entrada = Buffer_Codificacion_ASCII.GetBytes(Space(75))

            ' SW_CONECTADO is tested before taking SEMAFORO, so a disconnected device returns at
            ' once without waiting.
            If SW_CONECTADO = False Then
                ' =========================================================================
                ' 17/02/2015
                ' No está conectado el dispositivo. Montamos una trama de error.
                '==========================================================================
                Hay_Errores = False
                Sin_Datos = Buffer_Codificacion_ASCII.GetBytes(Space(75))
                Sin_Datos(0) = Asc("@")
                Sin_Datos(1) = Asc("E")
                Sin_Datos(2) = Asc("6")

                Buffer_USB_Entrada = Sin_Datos

                Exit Do
            End If


            ' SEMAFORO is a shared string flag: "ROJO" while an exchange is in progress, "VERDE"
            ' otherwise. Grabar_Datos waits on the same flag, so reads and writes take turns.
            Do While SEMAFORO = "ROJO"
                Esperar(1)
            Loop
            SEMAFORO = "ROJO"

            ' Each matching block sets Datos_Devueltos, which the checks after the flag is
            ' released examine.
            If TIPO_CONEXION = "USB" Then
                ' USB
                Datos_Devueltos = Leer_Datos_USB(Sitio, Mensaje_Datos)
                Buffer_USB_Entrada = Datos_Devueltos
            End If

            If TIPO_CONEXION = "IP" Then
                Datos_Devueltos = Leer_Datos_IP(Sitio, Mensaje_Datos)

                If Chr(Datos_Devueltos(0)) = "N" And Chr(Datos_Devueltos(1)) = "O" And Chr(Datos_Devueltos(2)) = "I" And Chr(Datos_Devueltos(3)) = "P" Then
                    ' Released here because Exit Do skips the release further down.
                    SEMAFORO = "VERDE"
                    ' =========================================================================
                    ' 17/02/2015
                    ' No está conectado el dispositivo. Montamos una trama de error.
                    '==========================================================================
                    Hay_Errores = False
                    Sin_Datos = Buffer_Codificacion_ASCII.GetBytes(Space(75))
                    Sin_Datos(0) = Asc("@")
                    Sin_Datos(1) = Asc("E")
                    Sin_Datos(2) = Asc("6")

                    Buffer_USB_Entrada = Sin_Datos

                    Exit Do
                End If

                Buffer_USB_Entrada = Datos_Devueltos
            End If

            If TIPO_CONEXION = "USBHID" Then
                Datos_Devueltos = Leer_Datos_USBHID(Sitio, Mensaje_Datos)

                If Chr(Datos_Devueltos(0)) = "N" And Chr(Datos_Devueltos(1)) = "O" And Chr(Datos_Devueltos(2)) = "I" And Chr(Datos_Devueltos(3)) = "P" Then
                    SEMAFORO = "VERDE"
                    ' =========================================================================
                    ' 17/02/2015
                    ' No está conectado el dispositivo. Montamos una trama de error.
                    '==========================================================================
                    Hay_Errores = False
                    Sin_Datos = Buffer_Codificacion_ASCII.GetBytes(Space(75))
                    Sin_Datos(0) = Asc("@")
                    Sin_Datos(1) = Asc("E")
                    Sin_Datos(2) = Asc("6")

                    Buffer_USB_Entrada = Sin_Datos

                    Exit Do
                End If

                Buffer_USB_Entrada = Datos_Devueltos
            End If

            SEMAFORO = "VERDE"

            ' Any reply starting "@E" skips the echo and terminator checks and ends the loop, so
            ' device error replies are not resent by this function.
            If Chr(Datos_Devueltos(0)) & Chr(Datos_Devueltos(1)) = "@E" Then
                ' En caso de error no se verifica la consistencia de la trama
                Exit Do
            End If

            Dim I As Integer

            ' Parche 16: Metemos el parametro de control de errores a comprobar para decidir vamos a falso
            ' es decir, no hay error en la lectura.
            Hay_Errores = True

            ' Despite its name, Hay_Errores True means the reply passed; any byte at indexes 0-10
            ' that differs from the request clears it. Example: an "@RB" reply whose bytes 9 and
            ' 10 hold another block number fails here.
            For I = 0 To 10
                If Datos_Devueltos(I) <> Asc(Mid(Mensaje_Datos, I + 1, 1)) Then
                    Hay_Errores = False
                    Exit For
                End If
            Next

            '' Hay que tener en cuenta que si el orden leido es un error, no hay datos: 76 bytes
            If Mid(Mensaje_Datos, 1, 3) = "@EE" Or Mid(Mensaje_Datos, 1, 3) = "@RO" Or Mid(Mensaje_Datos, 1, 3) = "@AR" Or Mid(Mensaje_Datos, 1, 3) = "@SR" Or Mid(Mensaje_Datos, 1, 3) = "@RR" Or Mid(Mensaje_Datos, 1, 2) = "@D" Or Mid(Mensaje_Datos, 1, 2) = "@F" Then
                ' Lo ignoramos. Esta todo correcto.
            Else
                ' Prefixes "@EE", "@RO", "@AR", "@SR", "@RR" and any "@D" or "@F" frame skip the
                ' terminator test. For the rest, USB HID replies are exempt too, and other
                ' transports must have byte 10 at index 75, the last byte of a 76-byte reply.
                If TIPO_CONEXION <> "USBHID" Then
                    ' Bloque normal: ojo al 10 al final
                    If Datos_Devueltos(75) <> 10 Then
                        Hay_Errores = False
                    End If
                End If
            End If

            ' A rejected reply is resent from the top of the loop, which waits for SEMAFORO again;
            ' the 21st rejection ends with an "@E6" frame.
            If Hay_Errores = True Then
                Exit Do
            Else
                Procesos = Procesos + 1
                If Procesos > 20 Then
                    ' =========================================================================
                    ' 17/02/2015
                    ' No está conectado el dispositivo. Montamos una trama de error.
                    '==========================================================================
                    Sin_Datos = Buffer_Codificacion_ASCII.GetBytes(Space(75))
                    Sin_Datos(0) = Asc("@")
                    Sin_Datos(1) = Asc("E")
                    Sin_Datos(2) = Asc("6")

                    Buffer_USB_Entrada = Sin_Datos

                    Exit Do
                End If
            End If
        Loop

        ' Returns the accepted reply, an "@E" reply from the device, or a built "@E6" frame.
        Return Buffer_USB_Entrada
    End Function

    ''' <summary>
    ''' Writes the request on the WinUSB bulk OUT pipe and reads the reply from the bulk IN pipe of
    ''' the device held by PelsaTo. Sitio does not select the device.
    ''' </summary>
    Public Function Leer_Datos_USB(ByVal Sitio As Object, ByVal Mensaje_Datos As Object) As Byte()
        Dim Longitud_Lectura As UInt32
        Dim writeBytes As UInt32, readBytes As UInt32
        Dim writeLength As UInt32
        Dim winusbEntradaCT As Boolean
        Dim Buffer_USB_Entrada() As Byte
        Dim Buffer_USB_Salida() As Byte
        Dim Identificador_Usb As String = ""

        ' 76 bytes is the full reply; "@EE" and "@RO" replies are read as 65 bytes, in line with
        ' Leer_Datos skipping the byte-75 check for those prefixes.
        Longitud_Lectura = 76

        If Mid(Mensaje_Datos, 1, 3) = "@EE" Then
            Longitud_Lectura = 65
        End If
        If Mid(Mensaje_Datos, 1, 3) = "@RO" Then
            Longitud_Lectura = 65
        End If

        ' Counts mismatched replies; the 21st ends the retries.
        Dim Reintento As Integer
        Reintento = 0

INICIO_USB:
        ' The 76-space value is replaced at once by the message bytes, so the write length equals
        ' the message length, 11 bytes for the read frames built above.
        Buffer_USB_Salida = Encoding.Default.GetBytes(Space(76))
        Buffer_USB_Salida = Encoding.Default.GetBytes(Mensaje_Datos)
        Buffer_USB_Entrada = Encoding.Default.GetBytes(Space(76))
        writeLength = Convert.ToUInt32(Buffer_USB_Salida.Length)

        ' Enviamos el bloque deseado
        winusbEntradaCT = WinUsbDemo.WinUsbDevice.WinUsb_WritePipe(PelsaTo.myWinUsbDevice.myDevInfo.winUsbHandle, PelsaTo.myWinUsbDevice.myDevInfo.bulkOutPipe, Buffer_USB_Salida, writeLength, writeBytes, IntPtr.Zero)

        ' Leemos el resultado recibido
        Buffer_USB_Entrada = Encoding.Default.GetBytes(Space(76))

        ' A read that fills nothing leaves the 76 spaces, which differ from the request at byte 0
        ' and trigger a resend.
        winusbEntradaCT = WinUsbDemo.WinUsbDevice.WinUsb_ReadPipe(PelsaTo.myWinUsbDevice.myDevInfo.winUsbHandle, PelsaTo.myWinUsbDevice.myDevInfo.bulkInPipe, Buffer_USB_Entrada, Longitud_Lectura, readBytes, IntPtr.Zero)


        ' Parche 18/07/2014:
        ' Verificamos si lo que se pide es lo que nos están contestando
        If Buffer_USB_Salida(0) <> Buffer_USB_Entrada(0) Or _
           Buffer_USB_Salida(1) <> Buffer_USB_Entrada(1) Or _
           Buffer_USB_Salida(9) <> Buffer_USB_Entrada(9) Or _
           Buffer_USB_Salida(10) <> Buffer_USB_Entrada(10) Then

            ' Bytes 0 and 1 are "@" and the first prefix letter; in an "@RB" frame bytes 9 and 10
            ' are the block number, so a reply for another block is caught here. Each mismatch
            ' resends from INICIO_USB.
            Reintento = Reintento + 1
            If Reintento > 20 Then
                ' The bytes are joined as decimal numbers, so block bytes 18 and 52 show as
                ' "1852".
                MsgBox("Solicitado el bloque " & Buffer_USB_Salida(9) & Buffer_USB_Salida(10) & " y recibido el bloque " & Buffer_USB_Entrada(9) & Buffer_USB_Entrada(10))
                ' Returns 76 spaces, which Leer_Datos rejects on its echo check and resends, so
                ' one Leer_Datos call can drive many WinUSB writes.
                Buffer_USB_Entrada = Encoding.Default.GetBytes(Space(76))
                GoTo SALIR_USB
            End If
            GoTo INICIO_USB
        End If

SALIR_USB:

        Return Buffer_USB_Entrada

    End Function

    Public Function Leer_Datos_USBHID(ByVal Sitio As Object, ByVal Mensaje_Datos As Object) As Byte()

        Dim bdMDB As New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
        Dim ADO_Sitio As New System.Data.OleDb.OleDbDataAdapter
        Dim DataSet_Sitio As New Data.DataSet
        Dim Consulta_SQL As String
        Dim Iden_Sitio As String

        Dim Buffer_USB_Entrada(0 To 152) As Byte
        Dim myHidDevice As HidDevice
        Dim myHidDeviceData As HidDeviceData
        Dim myHidDeviceData2 As HidDeviceData
        Dim USB_Buffer_Salida() As Byte
        Dim Datos_USB_Ini(0 To 75) As Byte
        Dim Datos_Devueltos(0 To 8200) As Byte
        Dim I As Integer
        Dim Interruptor As Integer

        On Error GoTo Err_Leer_Datos_USBHID

        ' Returned for a missing site row; Leer_Datos treats these spaces as a mismatched echo and
        ' retries.
        Buffer_USB_Entrada = Encoding.Default.GetBytes(Space(76))

        '
        ' Ordenes --------------------------------------------------------------
        '
        '' 28/02/2017
        '' Prioridad ORACLE: Abrimos la conexión primero luego creamos los objetos
        bdMDB.Open()
        '
        ' Leemos la informacion de las Ordenes
        '
        Consulta_SQL = "Select * from FSites Where xSite = ?"
        ADO_Sitio = New System.Data.OleDb.OleDbDataAdapter(Consulta_SQL, bdMDB)
        ' The "?" placeholder is positional for OleDb and receives CInt(Sitio); a non-numeric
        ' Sitio raises and lands in the error handler.
        ADO_Sitio.SelectCommand.Parameters.AddWithValue("@xSite", CInt(Sitio))

        ' Nos aseguramos que el Dataset está vacío:
        DataSet_Sitio.Clear()

        ADO_Sitio.SelectCommand.CommandText = Consulta_SQL
        ' Cargamos el dateset con el resutlado de la consulta.
        ADO_Sitio.Fill(DataSet_Sitio)

        ' Cerramos la Base de Datos
        bdMDB.Close()

        Dim TRegistro As DataRow
        TRegistro = Nothing

        '' ********************************************************************** ' Parcheado 22/12/2015
        ''
        ''               Problema SQLITE
        If DataSet_Sitio.Tables(0).Rows.Count = 0 Then
            Return Buffer_USB_Entrada
        End If

        ' Recuperamos los valores de la configuracion del Sitio:
        TRegistro = DataSet_Sitio.Tables(0).Rows(0)

        Iden_Sitio = Trim(Validar(TRegistro.Item("xIden")))

        ' "&H" is prefixed before CInt, so an xIden of "0A" selects product ID 10.
        Dim HIDDevices() As HidDevice = HIDLibrary.HidDevices.Enumerate(CInt("&H04D8"), CInt("&H" & Iden_Sitio))
        If HIDDevices.Length > 0 Then
            ' We have at least one qualifying device
        Else
            ' Handle error with no devices attached (e.g. nothing happens)
            Datos_Devueltos(0) = Asc("N")
            Datos_Devueltos(1) = Asc("O")
            Datos_Devueltos(2) = Asc("I")
            Datos_Devueltos(3) = Asc("P")

            Return Datos_Devueltos
        End If
        ' When several devices match, only the first is used.
        myHidDevice = HIDDevices(0) ' The first qualifying device

        ' You can find out whether a signal from the device indicates a connect or disconnect
        myHidDevice.MonitorDeviceEvents = True
        If Not myHidDevice.IsOpen Then
            ' Opened only if not already open; the device is closed again before a normal return,
            ' so each call enumerates and opens it afresh.
            myHidDevice.OpenDevice(HidDevice.DeviceMode.Overlapped, HidDevice.DeviceMode.NonOverlapped)
        End If

        USB_Buffer_Salida = Encoding.Default.GetBytes(Mensaje_Datos)

        ' Room for two 64-byte payloads; unused bytes stay as spaces.
        Buffer_USB_Entrada = Encoding.Default.GetBytes(Space(156))

        ' Byte 0 is the report ID, here 0, and the message fills bytes 1 onward, so up to 75
        ' message bytes fit the 76-byte report; a longer message raises and returns "@E6".
        Datos_USB_Ini(0) = 0
        For I = 0 To USB_Buffer_Salida.Length - 1
            Datos_USB_Ini(I + 1) = USB_Buffer_Salida(I)
        Next

        myHidDevice.Write(Datos_USB_Ini)
        Interruptor = 1
        ' Two input reports are read when the request exceeds 64 characters or is "@RB"; each Read
        ' waits up to TIEMPO_ESPERA_USBHID.
        If Len(Mensaje_Datos) > 64 Then Interruptor = 2
        If Mid(Mensaje_Datos, 1, 3) = "@RB" Then
            Interruptor = 2
        End If

        myHidDeviceData = myHidDevice.Read(TIEMPO_ESPERA_USBHID)
        If Interruptor = 2 Then
            myHidDeviceData2 = myHidDevice.Read(TIEMPO_ESPERA_USBHID)
        End If

        ' CARGAMOS EL VALOR A DEVOLVER
        For I = 1 To myHidDeviceData.Data.Length - 1
            Buffer_USB_Entrada(I - 1) = myHidDeviceData.Data(I)
        Next
        If Interruptor = 2 Then
            For I = 1 To myHidDeviceData2.Data.Length - 1
                Buffer_USB_Entrada(I - 1 + 64) = myHidDeviceData2.Data(I)
            Next
        End If

        Datos_Devueltos = Buffer_USB_Entrada
        Buffer_USB_Entrada = Datos_Devueltos
        myHidDevice.MonitorDeviceEvents = False
        myHidDevice.CloseDevice()

        Return Buffer_USB_Entrada

Err_Leer_Datos_USBHID:
        ' Any exception ends here with "@E6", which Leer_Datos passes back to its caller without
        ' retrying.
        If Not myHidDevice Is Nothing Then myHidDevice.MonitorDeviceEvents = False
        Datos_Devueltos(0) = Asc("@")
        Datos_Devueltos(1) = Asc("E")
        Datos_Devueltos(2) = Asc("6")

        Return Datos_Devueltos
    End Function

    ''' <summary>
    ''' Makes sure the site's persistent TcpClient is connected to xIP and xPortIP. A failed connect
    ''' closes and replaces that client and tries once more; a second failure sets
    ''' Sw_Error_Abrir_Puerto. A missing site row or a site number outside 1-16 leaves the flag
    ''' False without connecting.
    ''' </summary>
    Public Sub Abrir_Puerto_IP(ByVal Sitio As Object)
        Dim bdMDB As New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
        Dim ADO_Sitio As New System.Data.OleDb.OleDbDataAdapter
        Dim DataSet_Sitio As New Data.DataSet
        Dim Consulta_SQL As String
        Dim Iden_Sitio As String
        Dim Puerto_Comm As Integer
        Dim I As Integer

        On Error GoTo Err_Abrir_Puerto_IP

        Sw_Error_Abrir_Puerto = False

        ' Abrimos la Base de Datos
        bdMDB.Open()

        '
        ' Ordenes --------------------------------------------------------------
        '
        ' Leemos la informacion de las Ordenes
        '
        Consulta_SQL = "Select * from FSites Where xSite = ?"
        ADO_Sitio = New System.Data.OleDb.OleDbDataAdapter(Consulta_SQL, bdMDB)
        ADO_Sitio.SelectCommand.Parameters.AddWithValue("@xSite", CInt(Sitio))

        ' Nos aseguramos que el Dataset está vacío:
        DataSet_Sitio.Clear()

        ADO_Sitio.SelectCommand.CommandText = Consulta_SQL
        ' Cargamos el dateset con el resutlado de la consulta.
        ADO_Sitio.Fill(DataSet_Sitio)

        ' Cerramos la Base de Datos
        bdMDB.Close()

        Dim TRegistro As DataRow
        TRegistro = Nothing

        If DataSet_Sitio.Tables(0).Rows.Count = 0 Then
            ' No se puede crear el elemento.
            Exit Sub
        End If

        ' Recuperamos los valores de la configuracion del Sitio:
        TRegistro = DataSet_Sitio.Tables(0).Rows(0)

        Puerto_Comm = Trim(Validar(TRegistro.Item("xPortIP")))
        Iden_Sitio = Trim(Validar(TRegistro.Item("xIP")))

        ' Parche: 27/06/2011:
        I = 0
REINTENTAR:
        I = I + 1

        ' Only Sitio values 1 to 16 reach a client.
        If Sitio = 1 Then
            ' Connect is skipped while Connected is True; that property reflects the last socket
            ' operation, not a live check of the link.
            If tcpClient01.Connected = False Then tcpClient01.Connect(Iden_Sitio, Puerto_Comm)
        End If
        If Sitio = 2 Then
            If tcpClient02.Connected = False Then tcpClient02.Connect(Iden_Sitio, Puerto_Comm)
        End If
        If Sitio = 3 Then
            If tcpClient03.Connected = False Then tcpClient03.Connect(Iden_Sitio, Puerto_Comm)
        End If
        If Sitio = 4 Then
            If tcpClient04.Connected = False Then tcpClient04.Connect(Iden_Sitio, Puerto_Comm)
        End If
        If Sitio = 5 Then
            If tcpClient05.Connected = False Then tcpClient05.Connect(Iden_Sitio, Puerto_Comm)
        End If
        If Sitio = 6 Then
            If tcpClient06.Connected = False Then tcpClient06.Connect(Iden_Sitio, Puerto_Comm)
        End If
        If Sitio = 7 Then
            If tcpClient07.Connected = False Then tcpClient07.Connect(Iden_Sitio, Puerto_Comm)
        End If
        If Sitio = 8 Then
            If tcpClient08.Connected = False Then tcpClient08.Connect(Iden_Sitio, Puerto_Comm)
        End If
        If Sitio = 9 Then
            If tcpClient09.Connected = False Then tcpClient09.Connect(Iden_Sitio, Puerto_Comm)
        End If
        If Sitio = 10 Then
            If tcpClient10.Connected = False Then tcpClient10.Connect(Iden_Sitio, Puerto_Comm)
        End If
        If Sitio = 11 Then
            If tcpClient11.Connected = False Then tcpClient11.Connect(Iden_Sitio, Puerto_Comm)
        End If
        If Sitio = 12 Then
            If tcpClient12.Connected = False Then tcpClient12.Connect(Iden_Sitio, Puerto_Comm)
        End If
        If Sitio = 13 Then
            If tcpClient13.Connected = False Then tcpClient13.Connect(Iden_Sitio, Puerto_Comm)
        End If
        If Sitio = 14 Then
            If tcpClient14.Connected = False Then tcpClient14.Connect(Iden_Sitio, Puerto_Comm)
        End If
        If Sitio = 15 Then
            If tcpClient15.Connected = False Then tcpClient15.Connect(Iden_Sitio, Puerto_Comm)
        End If
        If Sitio = 16 Then
            If tcpClient16.Connected = False Then tcpClient16.Connect(Iden_Sitio, Puerto_Comm)
        End If
        Exit Sub

Err_Abrir_Puerto_IP:

        ' Para reintentar una vez más si hay error
        If I = 1 Then
            ' No es un error, sino que tarda en salir la confirmacion de la conexión
            ' Nueva manera de cerrar:
            If Sitio = 1 Then tcpClient01.Close() : tcpClient01 = New System.Net.Sockets.TcpClient
            ' Close disposes the client, so a new TcpClient is assigned to the site's field before
            ' the retry.
            If Sitio = 2 Then tcpClient02.Close() : tcpClient02 = New System.Net.Sockets.TcpClient
            If Sitio = 3 Then tcpClient03.Close() : tcpClient03 = New System.Net.Sockets.TcpClient
            If Sitio = 4 Then tcpClient04.Close() : tcpClient04 = New System.Net.Sockets.TcpClient
            If Sitio = 5 Then tcpClient05.Close() : tcpClient05 = New System.Net.Sockets.TcpClient
            If Sitio = 6 Then tcpClient06.Close() : tcpClient06 = New System.Net.Sockets.TcpClient
            If Sitio = 7 Then tcpClient07.Close() : tcpClient07 = New System.Net.Sockets.TcpClient
            If Sitio = 8 Then tcpClient08.Close() : tcpClient08 = New System.Net.Sockets.TcpClient
            If Sitio = 9 Then tcpClient09.Close() : tcpClient09 = New System.Net.Sockets.TcpClient
            If Sitio = 10 Then tcpClient10.Close() : tcpClient10 = New System.Net.Sockets.TcpClient
            If Sitio = 11 Then tcpClient11.Close() : tcpClient11 = New System.Net.Sockets.TcpClient
            If Sitio = 12 Then tcpClient12.Close() : tcpClient12 = New System.Net.Sockets.TcpClient
            If Sitio = 13 Then tcpClient13.Close() : tcpClient13 = New System.Net.Sockets.TcpClient
            If Sitio = 14 Then tcpClient14.Close() : tcpClient14 = New System.Net.Sockets.TcpClient
            If Sitio = 15 Then tcpClient15.Close() : tcpClient15 = New System.Net.Sockets.TcpClient
            If Sitio = 16 Then tcpClient16.Close() : tcpClient16 = New System.Net.Sockets.TcpClient
            Resume REINTENTAR
        End If
        ' Reached on the second failure, or on a first failure raised before the attempt counter
        ' was set.
        Sw_Error_Abrir_Puerto = True

    End Sub

    Public Function Leer_Datos_IP(ByVal Sitio As Object, ByVal Mensaje_Datos As Object) As Byte()
        Dim bdMDB As New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
        Dim ADO_Sitio As New System.Data.OleDb.OleDbDataAdapter
        Dim DataSet_Sitio As New Data.DataSet
        Dim Consulta_SQL As String
        Dim Buffer_Bloque(0 To 8200) As Byte
        Dim Iden_Sitio As String
        Dim Puerto_Comm As Integer
        Dim Buffer_USB_Entrada() As Byte
        Dim Buffer_USB_Salida() As Byte
        Dim Buffer_IP_Entrada() As Byte
        Dim Stream As System.Net.Sockets.NetworkStream

        On Error GoTo Err_Leer_Datos_IP

        ' Returned for a missing site row; Leer_Datos rejects these spaces on its echo check and
        ' resends.
        Buffer_USB_Entrada = Encoding.Default.GetBytes(Space(76))

        ' Abrimos la Base de Datos
        bdMDB.Open()

        '
        ' Ordenes --------------------------------------------------------------
        '
        ' Leemos la informacion de las Ordenes
        '
        Consulta_SQL = "Select * from FSites Where xSite = ?"
        ADO_Sitio = New System.Data.OleDb.OleDbDataAdapter(Consulta_SQL, bdMDB)
        ADO_Sitio.SelectCommand.Parameters.AddWithValue("@xSite", CInt(Sitio))

        ' Nos aseguramos que el Dataset está vacío:
        DataSet_Sitio.Clear()

        ADO_Sitio.SelectCommand.CommandText = Consulta_SQL
        ' Cargamos el dateset con el resutlado de la consulta.
        ADO_Sitio.Fill(DataSet_Sitio)

        ' Cerramos la Base de Datos
        bdMDB.Close()

        Dim TRegistro As DataRow
        TRegistro = Nothing

        '' ********************************************************************** ' Parcheado 22/12/2015
        ''
        ''               Problema SQLITE
        If DataSet_Sitio.Tables(0).Rows.Count = 0 Then
            Return Buffer_USB_Entrada
        End If

        ' Recuperamos los valores de la configuracion del Sitio:
        TRegistro = DataSet_Sitio.Tables(0).Rows(0)

        Puerto_Comm = Trim(Validar(TRegistro.Item("xPortIP")))
        Iden_Sitio = Trim(Validar(TRegistro.Item("xIP")))

        ' Abrimos el Puerto IP:
        Sw_Error_Abrir_Puerto = False

        ' Abrir_Puerto_IP sets the module flag itself; reading it right after the call is how this
        ' function learns whether the connect worked.
        Abrir_Puerto_IP(Sitio)
        If Sw_Error_Abrir_Puerto = True Then

            Buffer_Bloque(0) = Asc("N")
            Buffer_Bloque(1) = Asc("O")
            Buffer_Bloque(2) = Asc("I")
            Buffer_Bloque(3) = Asc("P")

            Return Buffer_Bloque
        End If

        ' A Sitio outside 1-16 leaves Stream unset, so the Write below raises and the handler
        ' returns "@E6".
        If Sitio = 1 Then
            Stream = tcpClient01.GetStream()
        End If
        If Sitio = 2 Then
            Stream = tcpClient02.GetStream()
        End If
        If Sitio = 3 Then
            Stream = tcpClient03.GetStream()
        End If
        If Sitio = 4 Then
            Stream = tcpClient04.GetStream()
        End If
        If Sitio = 5 Then
            Stream = tcpClient05.GetStream()
        End If
        If Sitio = 6 Then
            Stream = tcpClient06.GetStream()
        End If
        If Sitio = 7 Then
            Stream = tcpClient07.GetStream()
        End If
        If Sitio = 8 Then
            Stream = tcpClient08.GetStream()
        End If
        If Sitio = 9 Then
            Stream = tcpClient09.GetStream()
        End If
        If Sitio = 10 Then
            Stream = tcpClient10.GetStream()
        End If
        If Sitio = 11 Then
            Stream = tcpClient11.GetStream()
        End If
        If Sitio = 12 Then
            Stream = tcpClient12.GetStream()
        End If
        If Sitio = 13 Then
            Stream = tcpClient13.GetStream()
        End If
        If Sitio = 14 Then
            Stream = tcpClient14.GetStream()
        End If
        If Sitio = 15 Then
            Stream = tcpClient15.GetStream()
        End If
        If Sitio = 16 Then
            Stream = tcpClient16.GetStream()
        End If

        Buffer_USB_Salida = System.Text.Encoding.Default.GetBytes(Mensaje_Datos)

        Stream.Write(Buffer_USB_Salida, 0, Buffer_USB_Salida.Length)

        ' Indexes 0-75 give the 76 bytes whose last one Leer_Datos checks for the terminator.
        ReDim Buffer_IP_Entrada(0 To 75)
        Leer_Completo(Stream, Buffer_IP_Entrada, Mensaje_Datos)

        Return Buffer_IP_Entrada

Err_Leer_Datos_IP:
        Buffer_Bloque(0) = Asc("@")
        Buffer_Bloque(1) = Asc("E")
        Buffer_Bloque(2) = Asc("6")

        Return Buffer_Bloque
    End Function

    ''' <summary>
    ''' Per-call TCP exchange: connects a new client to xIP on PUERTO_COMUNICACION, writes the
    ''' request, polls DataAvailable every 100 ms up to 10000 times and keeps the result of one
    ''' Read. Returns the 75-space buffer when the site row or address is missing or nothing
    ''' arrives; on an exception it closes the client, reports the error and returns the same
    ''' buffer.
    ''' </summary>
    Public Function Leer_Datos_IP_Anterior(ByVal Sitio As Object, ByVal Mensaje_Datos As Object) As Byte()
        Dim bdMDB As New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
        Dim ADO_Sitio As New System.Data.OleDb.OleDbDataAdapter
        Dim DataSet_Sitio As New Data.DataSet
        Dim Consulta_SQL As String
        Dim Buffer_Bloque() As Byte
        Dim Iden_Sitio As String
        Dim Puerto_Comm As Integer
        Dim Buffer_USB_Entrada() As Byte
        Dim Buffer_USB_Salida() As Byte
        Dim Num_Bytes_Leidos As Integer

        Dim tcpClient As New System.Net.Sockets.TcpClient()
        Dim networkStream As System.Net.Sockets.NetworkStream

        On Error GoTo Err_Leer_Datos_IP

        TRAZA("Leer_Datos_IP Proceso 1")

        Buffer_USB_Entrada = Encoding.Default.GetBytes(Space(75))

        TRAZA("Leer_Datos_IP Proceso 2")

        ' Abrimos la Base de Datos
        bdMDB.Open()
        '
        ' Ordenes --------------------------------------------------------------
        '
        ' Leemos la informacion de las Ordenes
        '
        Consulta_SQL = "Select * from FSites Where xSite = ?"
        ADO_Sitio = New System.Data.OleDb.OleDbDataAdapter(Consulta_SQL, bdMDB)
        ADO_Sitio.SelectCommand.Parameters.AddWithValue("@xSite", CInt(Sitio))

        ' Nos aseguramos que el Dataset está vacío:
        DataSet_Sitio.Clear()

        ADO_Sitio.SelectCommand.CommandText = Consulta_SQL
        ' Cargamos el dateset con el resutlado de la consulta.
        ADO_Sitio.Fill(DataSet_Sitio)

        ' Cerramos la Base de Datos
        bdMDB.Close()

        Dim TRegistro As DataRow
        TRegistro = Nothing

        '' ********************************************************************** ' Parcheado 22/12/2015
        ''
        ''               Problema SQLITE
        If DataSet_Sitio.Tables(0).Rows.Count = 0 Then
            Return Buffer_USB_Entrada
        End If

        TRAZA("Leer_Datos_IP Proceso 3")

        ' Recuperamos los valores de la configuracion del Sitio:
        TRegistro = DataSet_Sitio.Tables(0).Rows(0)

        ' The stored port is read but replaced by PUERTO_COMUNICACION below, so every site uses
        ' that fixed port here.
        Puerto_Comm = Valor(Validar(TRegistro.Item("xPortIP")))
        Iden_Sitio = Trim(Validar(TRegistro.Item("xIP")))


        ' Si no tiene una direccion definida, se sale
        If Iden_Sitio = "" Then
            ' A blank xIP returns the 75 spaces before any connection is made.
            Return Buffer_USB_Entrada
        End If

        Puerto_Comm = PUERTO_COMUNICACION
        TRAZA("Leer_Datos_IP Proceso 4")

        ' Creating a client
        tcpClient.Connect(Iden_Sitio, Puerto_Comm)

        TRAZA("Leer_Datos_IP Proceso 5")

        ' Reading of the data is done by using the Stream
        networkStream = tcpClient.GetStream()

        ' Returns true if stream is writable.
        If networkStream.CanWrite And networkStream.CanRead Then

            TRAZA("Leer_Datos_IP Proceso 6")

            Buffer_USB_Salida = System.Text.Encoding.Default.GetBytes(Mensaje_Datos)

            TRAZA("Leer_Datos_IP Proceso 7")

            ' Writing the data
            networkStream.Write(Buffer_USB_Salida, 0, Buffer_USB_Salida.Length)

            TRAZA("Leer_Datos_IP Proceso 8")

            ' Allocating memory to get the data
            ReDim Buffer_Bloque(0 To tcpClient.ReceiveBufferSize)

            TRAZA("Leer_Datos_IP Proceso 9")

            ' Como hay que leer string hasta encontrar un fin de cadena no sabemos cuanto viene,
            ' sino que hay texto a leer, continuamos a la espera:
            Num_Bytes_Leidos = 0

            ' Each pass sleeps 100 ms before checking, so the wait tops out near 10000 × 100 ms =
            ' 1000 s. The first time data is available, a single Read takes what has arrived, up
            ' to ReceiveBufferSize bytes, and the loop ends.
            Do
                TRAZA("Leer_Datos_IP Proceso 10")

                Num_Bytes_Leidos = Num_Bytes_Leidos + 1

                TRAZA("Leer_Datos_IP Proceso 11")

                If Num_Bytes_Leidos > 10000 Then
                    ' Finalizamos la espera:
                    Exit Do
                End If

                TRAZA("Leer_Datos_IP Proceso 12")

                ' Pasamos a 100 milisegundos
                System.Threading.Thread.Sleep(100)

                TRAZA("Leer_Datos_IP Proceso 13")

                ' Si tiene datos disponibles
                If networkStream.DataAvailable Then
                    TRAZA("Leer_Datos_IP Proceso 14")

                    networkStream.Read(Buffer_Bloque, 0, tcpClient.ReceiveBufferSize)

                    TRAZA("Leer_Datos_IP Proceso 15")

                    ' The returned array is ReceiveBufferSize + 1 bytes long whatever the reply
                    ' length, with unused bytes left 0.
                    Buffer_USB_Entrada = Buffer_Bloque
                    Exit Do
                End If

                TRAZA("Leer_Datos_IP Proceso 16")

            Loop

        End If

        TRAZA("Leer_Datos_IP Proceso 17")

        ' Parche 12_02_2018
        ' Forzamos la desconexion del Puerto IP:
        tcpClient.Client.Disconnect(False)

        TRAZA("Leer_Datos_IP Proceso 18")

        ' Disconnect(False) shuts the socket down before Close releases the client; a new client
        ' is created on every call.
        tcpClient.Close()

        TRAZA("Leer_Datos_IP Proceso 19")

        Return Buffer_USB_Entrada

Err_Leer_Datos_IP:
        ' Closes the per-call client and returns whatever Buffer_USB_Entrada holds, the initial 75
        ' spaces unless a Read had already completed.
        tcpClient.Close()
        Call Visualizar_Error("LorviVelF - Leer_Datos_IP ")
        Return Buffer_USB_Entrada

    End Function

    Public Sub Grabar_Bloque(ByVal Sitio As Double, ByVal Numero_Bloque As Double, ByVal Bloque As String)
        Dim bdMDB As New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
        Dim ADOOrdenCampos As New System.Data.OleDb.OleDbDataAdapter
        Dim DataSetOrdenCampos As New Data.DataSet
        Dim Consulta_SQL As String
        Dim Numero_Bloque_Asc As String
        Dim Numero_Bloque_asc11 As String
        Dim Codigo_Sitio As String
        Dim Codigo_Central As String
        Dim cadena_encriptada As String
        Dim Datos_Celda As String
        Dim contador_errores As Integer
        Dim Bloque_Recibido As String
        Dim Bloque_Enviado As String
        Dim Mensaje_Envio As String

        Dim Bloque_Envio() As Byte
        Dim Bloque_Recep() As Byte
        Dim Proceso As String
        Dim HEX_CA As String
        Dim HEX_CD As String
        Dim ContadorX As Integer
        Dim I As Integer

        ' Errors resume the failing statement after Esperar(1), up to 14 times; a resend through
        ' Continue Do also restarts the count.
        On Error GoTo ERRGrabar_Bloque

        Error_Grabar_Datos = False
        contador_errores = 0
        ' Abrimos la Base de Datos
        Proceso = "01"
        bdMDB.Open()

        '
        ' Ordenes --------------------------------------------------------------
        '
        ' Leemos la informacion de las Ordenes
        '
        Proceso = "02"
        ' Sitio is a Double concatenated into the SQL; a whole number such as 3 renders as "3".
        Consulta_SQL = "Select * from FSites Where xSite = " & Sitio
        ADOOrdenCampos = New System.Data.OleDb.OleDbDataAdapter(Consulta_SQL, bdMDB)

        ' Nos aseguramos que el Dataset está vacío:
        Proceso = "03"
        DataSetOrdenCampos.Clear()

        Proceso = "04"
        ADOOrdenCampos.SelectCommand.CommandText = Consulta_SQL
        ' Cargamos el dateset con el resutlado de la consulta.
        ADOOrdenCampos.Fill(DataSetOrdenCampos)

        ' Cerramos la Base de Datos
        bdMDB.Close()

        Proceso = "05"

        ' No site row leaves Error_Grabar_Datos False and sends nothing.
        If DataSetOrdenCampos.Tables(0).Rows.Count = 0 Then
            Exit Sub
        End If

        Dim TRegistro As DataRow
        TRegistro = DataSetOrdenCampos.Tables(0).Rows(0)

        Codigo_Central = Trim(Validar(TRegistro.Item("xCodC")))
        Codigo_Sitio = Trim(Validar(TRegistro.Item("xCodS")))

        Proceso = "06"
        ContadorX = 0
        Do

            Proceso = "07"
            ' Iniciamos los parámetros de codificacion:
            contador_errores = 0
            Datos_Celda = ""
            Mensaje_Envio = ""
            cadena_encriptada = Encriptar_Comunicacion(Codigo_Sitio, Codigo_Central)
            ' Here Mensaje_Envio first collects the four header characters and Datos_Celda the two
            ' central-code characters, the reverse of the read functions' variables, but the frame
            ' order stays prefix, header, central code, block number.
            Mensaje_Envio = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 1, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 2, 1))))
            Mensaje_Envio = Mensaje_Envio & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 3, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 4, 1))))
            Mensaje_Envio = Mensaje_Envio & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 5, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 6, 1))))
            Mensaje_Envio = Mensaje_Envio & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 7, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 8, 1))))

            Datos_Celda = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo_Central, 1, 1)) & Pasar_A_Binario(Mid(Codigo_Central, 2, 1))))
            Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo_Central, 3, 1)) & Pasar_A_Binario(Mid(Codigo_Central, 4, 1))))

            ' Cogemos el numero de bloque que nos piden:
            Numero_Bloque_Asc = Right("0000" & Numero_Bloque, 4)

            ' Lo dejamos en ASCII formato entero para mandarlo:
            Numero_Bloque_asc11 = Chr(Val("&H" & Valor(Mid(Numero_Bloque_Asc, 1, 2)))) & Chr(Val("&H" & Valor(Mid(Numero_Bloque_Asc, 3, 2))))

            Proceso = "08"

            ' Layout: 3 prefix + 4 header + 2 central code + 2 block-number bytes = 11, then the
            ' block data; with 64 data characters the frame is 75 bytes, which Grabar_Datos_UsbHID
            ' sends as reports of 64 and 11 bytes.
            Mensaje_Envio = "@WB" & Mensaje_Envio & Datos_Celda & Numero_Bloque_asc11 & Bloque
            Bloque_Envio = Encoding.Default.GetBytes(Mensaje_Envio)
            ' Placeholder only; replaced by the Grabar_Datos result a few steps later.
            Bloque_Recep = Encoding.Default.GetBytes(Space(75))

            Proceso = "09"

            ' Logs site, block number and the whole frame in dotted hex before sending.
            TRAZA("Grabar_Bloque: " & Format(Sitio, "00") & " " & Format(Numero_Bloque, "0000") & " " & Convertir_Datos_Bloque(Mensaje_Envio))

            Proceso = "10"

            ' Grabar_Datos holds SEMAFORO around the exchange but neither checks nor resends; the
            ' confirmation is done below.
            Bloque_Recep = Grabar_Datos(Sitio, Mensaje_Envio)

            Proceso = "11"

            Bloque_Enviado = Encoding.Default.GetString(Bloque_Envio)
            Bloque_Recibido = Encoding.Default.GetString(Bloque_Recep)

            Proceso = "12"

            Proceso = "13"
            ' Confirmation means the device echoed the whole frame: the reply's first
            ' Len(Bloque_Enviado) characters must equal it, so a 75-byte frame needs 75 matching
            ' reply bytes.
            If Bloque_Enviado <> Mid(Bloque_Recibido, 1, Len(Bloque_Enviado)) Then
                Proceso = "14"

                ContadorX = ContadorX + 1

                TRAZA("Grabar_Bloque. Bloque: " & Numero_Bloque & ". Diferencia entre el bloque grabado y el leído para confirmar.")

                Proceso = "15"
                ' Continue Do rebuilds the frame and sends again; the first 49 mismatches retry
                ' and the 50th falls through to the report.
                If ContadorX < 50 Then
                    Continue Do
                End If

                Proceso = "16"

                HEX_CA = ""
                HEX_CD = ""
                ' Builds dotted hex dumps of sent and received characters for the message box;
                ' unlike Convertir_Datos_Bloque, single hex digits are not padded.
                For I = 1 To Len(Bloque_Enviado)
                    If Trim(HEX_CA) <> "" Then HEX_CA = HEX_CA & "."
                    HEX_CA = HEX_CA & Hex(Asc(Mid(Bloque_Enviado, I, 1)))

                    If Trim(HEX_CD) <> "" Then HEX_CD = HEX_CD & "."
                    HEX_CD = HEX_CD & Hex(Asc(Mid(Bloque_Recibido, I, 1)))
                Next I

                Proceso = "17"

                MsgBox(Mensaje("Ctrl063", 21) & ": " & Sitio & " - " & Mensaje("USB", 21) & Chr(10) & "DEBUG S: " & HEX_CA & Chr(10) & "DEBUG R: " & HEX_CD, MsgBoxStyle.Question, "Block - " & Numero_Bloque)

                Proceso = "18"
                Error_Grabar_Datos = True
            End If

            ' A match, or the 50th mismatch after its report, leaves the loop.
            Exit Do
        Loop

        Proceso = "19"

        Exit Sub

ERRGrabar_Bloque:
        ' On the 15th error the write is marked failed and reported instead of resumed.
        contador_errores = contador_errores + 1
        If contador_errores < 15 Then
            Traza("LorviVelF Grabar_Bloque: Error Proceso: " & Proceso & " Contador_Errores: " & contador_errores & " Err: " & Err.Number & "  " & Err.Description)
            Esperar(1)
            Resume
        End If

        Error_Grabar_Datos = True

        Call Visualizar_Error("LorviVelF  Grabar_Bloque: Proceso: " & Proceso)
    End Sub

    Public Function Convertir_Datos_Bloque(ByVal Mensaje As String) As String
        Dim Dato_Hex As String
        Dim Mensaje_Traducido As String
        Dim I As Integer

        On Error GoTo Err_Convertir_Datos_Bloque

        Dato_Hex = ""

        Mensaje_Traducido = ""

        For I = 1 To Mensaje.Length
            ' The dot is added only once Mensaje_Traducido has content, so no separator leads the
            ' string.
            If Trim(Mensaje_Traducido) <> "" Then Mensaje_Traducido = Mensaje_Traducido & "."
            Dato_Hex = Hex(Asc(Mid(Mensaje, I, 1)))
            If Len(Dato_Hex) = 1 Then Dato_Hex = "0" & Dato_Hex
            Mensaje_Traducido = Mensaje_Traducido & Dato_Hex
        Next

        Return Mensaje_Traducido

Err_Convertir_Datos_Bloque:
        Return ""
    End Function

    ''' <summary>
    ''' Byte-array counterpart used for trace output. Mid turns each byte into its decimal text and
    ''' Hex converts that text back from a number, so byte 65 becomes "65" and then "41", and byte 5
    ''' becomes "05" after padding.
    ''' </summary>
    Public Function Convertir_Datos_BloqueB(ByVal Mensaje As Byte()) As String
        Dim Dato_Hex As String
        Dim Mensaje_Traducido As String
        Dim I As Integer

        On Error GoTo Err_Convertir_Datos_Bloque

        Dato_Hex = ""

        Mensaje_Traducido = ""

        For I = 0 To Mensaje.Length - 1
            If Trim(Mensaje_Traducido) <> "" Then Mensaje_Traducido = Mensaje_Traducido & "."
            Dato_Hex = Hex(Mid(Mensaje(I), 1))
            If Len(Dato_Hex) = 1 Then Dato_Hex = "0" & Dato_Hex
            Mensaje_Traducido = Mensaje_Traducido & Dato_Hex
        Next

        Return Mensaje_Traducido

Err_Convertir_Datos_Bloque:
        Return ""
    End Function

    ''' <summary>
    ''' Sends a write over the transport named by TIPO_CONEXION while holding SEMAFORO, and returns
    ''' its reply bytes. With SW_CONECTADO False, or a TIPO_CONEXION matching no branch, it returns
    ''' 76 spaces without touching the device. Unlike Leer_Datos it neither checks the echo nor
    ''' resends; Grabar_Bloque does that itself.
    ''' </summary>
    Public Function Grabar_Datos(ByVal Sitio As Integer, ByVal Mensaje_Datos As String) As Byte()
        Dim Datos_Devueltos As Byte()

        Datos_Devueltos = Encoding.Default.GetBytes(Space(76))

        If SW_CONECTADO = False Then
            ' No hace nada para no saturar el ordenador
            Return Datos_Devueltos
        End If

        Do While SEMAFORO = "ROJO"
            Esperar(1)
        Loop
        ' The flag is given back even when the write throws (a site whose panel can't be
        ' reached): left "ROJO", later reads and writes would wait for it forever.
        SEMAFORO = "ROJO"

        Try
            If TIPO_CONEXION = "USB" Then Datos_Devueltos = Grabar_Datos_Usb(Sitio, Mensaje_Datos)
            If TIPO_CONEXION = "IP" Then Datos_Devueltos = Grabar_Datos_IP(Sitio, Mensaje_Datos)
            If TIPO_CONEXION = "USBHID" Then Datos_Devueltos = Grabar_Datos_UsbHID(Sitio, Mensaje_Datos)
        Finally
            SEMAFORO = "VERDE"
        End Try

        Return Datos_Devueltos

    End Function


    Public Function Grabar_Datos_UsbHID(ByVal Sitio As Integer, ByVal Mensaje_Datos As String) As Byte()
        Dim bdMDB As New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
        Dim ADO_Sitio As New System.Data.OleDb.OleDbDataAdapter
        Dim DataSet_Sitio As New Data.DataSet
        Dim Consulta_SQL As String
        Dim Iden_Sitio As String
        Dim Datos_USB(0 To 75) As Byte
        Dim Datos_USB2(0 To 128) As Byte
        Dim Datos_Devueltos(0 To 8200) As Byte
        Dim I As Integer
        Dim Interruptor As Integer

        Dim Buffer_USB_Salida() As Byte
        Dim Buffer_USB_Entrada() As Byte


        On Error GoTo Err_Grabar_Datos_UsbHID

        ' Solicitamos hasta 2 paquetes
        Dim myHidDevice As HidDevice
        Dim myHidDeviceData As HidDeviceData
        Dim myHidDeviceData2 As HidDeviceData

        Buffer_USB_Entrada = Encoding.Default.GetBytes(Space(76))

        ' Abrimos la Base de Datos
        bdMDB.Open()

        '
        ' Ordenes --------------------------------------------------------------
        '
        ' Leemos la informacion de las Ordenes
        '
        Consulta_SQL = "Select * from FSites Where xSite = " & Sitio
        ' Sitio is an Integer, so the concatenated query text holds plain digits.
        ADO_Sitio = New System.Data.OleDb.OleDbDataAdapter(Consulta_SQL, bdMDB)

        ' Nos aseguramos que el Dataset está vacío:
        DataSet_Sitio.Clear()

        ADO_Sitio.SelectCommand.CommandText = Consulta_SQL
        ' Cargamos el dateset con el resutlado de la consulta.
        ADO_Sitio.Fill(DataSet_Sitio)

        ' Cerramos la Base de Datos
        bdMDB.Close()

        Dim TRegistro As DataRow
        TRegistro = Nothing

        '' ********************************************************************** ' Parcheado 22/12/2015
        ''
        ''               Problema SQLITE
        If DataSet_Sitio.Tables(0).Rows.Count = 0 Then
            Return Buffer_USB_Entrada
        End If

        ' Recuperamos los valores de la configuracion del Sitio:
        TRegistro = DataSet_Sitio.Tables(0).Rows(0)

        Iden_Sitio = Trim(Validar(TRegistro.Item("xIden")))

        ' Same lookup as Leer_Datos_USBHID: fixed vendor ID, product ID parsed as hex from xIden.
        Dim HIDDevices() As HidDevice = HIDLibrary.HidDevices.Enumerate(CInt("&H04D8"), CInt("&H" & Iden_Sitio))

        ' Encuentra
        If HIDDevices.Length > 0 Then

            ' We have at least one qualifying device

            TRAZA("UsbHID 1:      " + Format(Sitio, "00") + "      " + Convertir_Datos_Bloque(Mensaje_Datos))

            ' The four site branches do the same thing and together cover every Sitio from 1 up; a
            ' Sitio of 0 or less leaves myHidDevice unset, sends nothing and still ends with 76
            ' spaces.
            If Sitio = 1 Then
                myHidDevice = HIDDevices(0) ' The first qualifying device
                myHidDevice.MonitorDeviceEvents = True
            End If
            If Sitio = 2 Then
                myHidDevice = HIDDevices(0) ' The first qualifying device
                myHidDevice.MonitorDeviceEvents = True
            End If
            If Sitio = 3 Then
                myHidDevice = HIDDevices(0) ' The first qualifying device
                myHidDevice.MonitorDeviceEvents = True
            End If

            If Sitio > 3 Then
                myHidDevice = HIDDevices(0) ' The first qualifying device
                myHidDevice.MonitorDeviceEvents = True
            End If

            ' You can find out whether a signal from the device indicates a connect or disconnect
            If Sitio = 1 Then
                If myHidDevice.IsOpen = False Then
                    myHidDevice.OpenDevice(HidDevice.DeviceMode.Overlapped, HidDevice.DeviceMode.NonOverlapped)
                End If
            End If

            If Sitio = 2 Then
                If myHidDevice.IsOpen = False Then
                    myHidDevice.OpenDevice(HidDevice.DeviceMode.Overlapped, HidDevice.DeviceMode.NonOverlapped)
                End If
            End If

            If Sitio = 3 Then
                If myHidDevice.IsOpen = False Then
                    myHidDevice.OpenDevice(HidDevice.DeviceMode.Overlapped, HidDevice.DeviceMode.NonOverlapped)
                End If
            End If

            If Sitio > 3 Then
                If myHidDevice.IsOpen = False Then
                    myHidDevice.OpenDevice(HidDevice.DeviceMode.Overlapped, HidDevice.DeviceMode.NonOverlapped)
                End If
            End If

            Buffer_USB_Salida = Encoding.Default.GetBytes(Mensaje_Datos)

            Datos_USB2 = Encoding.Default.GetBytes(Space(152))

            ' Byte 0 of each report is the report ID 0. A 75-byte "@WB" frame takes the Else
            ' branch: bytes 0-63 go out in the first report and bytes 64-74 at the start of the
            ' second.
            If Buffer_USB_Salida.Length < 64 Then

                Datos_USB(0) = 0
                ' A message under 64 bytes fills report bytes 1 to its length; the rest of the new
                ' Datos_USB array stays 0.
                For I = 0 To Buffer_USB_Salida.Length - 1
                    Datos_USB(I + 1) = Buffer_USB_Salida(I)
                Next

                TRAZA("UsbHID 2:      " + Format(Sitio, "00") + "   " + Convertir_Datos_BloqueB(Datos_USB))

                If Sitio = 1 Then
                    myHidDevice.Write(Datos_USB)
                End If

                If Sitio = 2 Then
                    myHidDevice.Write(Datos_USB)
                End If
                If Sitio = 3 Then
                    myHidDevice.Write(Datos_USB)
                End If

                If Sitio > 3 Then
                    myHidDevice.Write(Datos_USB)
                End If

            Else
                Datos_USB(0) = 0
                For I = 0 To 63
                    Datos_USB(I + 1) = Buffer_USB_Salida(I)
                Next

                TRAZA("UsbHID 2.1:    " + Format(Sitio, "00") + "   " + Convertir_Datos_BloqueB(Datos_USB))

                If Sitio = 1 Then
                    myHidDevice.Write(Datos_USB)
                End If

                If Sitio = 2 Then
                    myHidDevice.Write(Datos_USB)
                End If
                If Sitio = 3 Then
                    myHidDevice.Write(Datos_USB)
                End If

                If Sitio > 3 Then
                    myHidDevice.Write(Datos_USB)
                End If

                Datos_USB(0) = 0
                For I = 64 To Buffer_USB_Salida.Length - 1
                    Datos_USB(I + 1 - 64) = Buffer_USB_Salida(I)
                Next

                TRAZA("UsbHID 2.2:    " + Format(Sitio, "00") + "   " + Convertir_Datos_BloqueB(Datos_USB))

                If Sitio = 1 Then
                    myHidDevice.Write(Datos_USB)
                End If
                If Sitio = 2 Then
                    myHidDevice.Write(Datos_USB)
                End If

                If Sitio = 3 Then
                    myHidDevice.Write(Datos_USB)
                End If

                If Sitio > 3 Then
                    myHidDevice.Write(Datos_USB)
                End If

            End If

            ' These two prefixes get no reply: both reads are skipped and the initial 76 spaces
            ' are returned after the device is closed.
            If Mid(Mensaje_Datos, 1, 3) = "@HW" Then GoTo SEGUIR
            If Mid(Mensaje_Datos, 1, 3) = "@W5" Then GoTo SEGUIR

            Interruptor = 1

            ' Two input reports are read for frames over 64 characters and for every "@WB", whose
            ' echo Grabar_Bloque compares against the whole sent frame.
            If Len(Mensaje_Datos) > 64 Then Interruptor = 2
            If Mid(Mensaje_Datos, 1, 3) = "@WB" Then
                Interruptor = 2
            End If
            If Sitio = 1 Then
                myHidDeviceData = myHidDevice.Read(TIEMPO_ESPERA_USBHID)
            End If
            If Sitio = 2 Then
                myHidDeviceData = myHidDevice.Read(TIEMPO_ESPERA_USBHID)
            End If

            If Sitio = 3 Then
                myHidDeviceData = myHidDevice.Read(TIEMPO_ESPERA_USBHID)
            End If

            If Sitio > 3 Then
                myHidDeviceData = myHidDevice.Read(TIEMPO_ESPERA_USBHID)
            End If

            If Interruptor = 2 Then
                If Sitio = 1 Then
                    myHidDeviceData2 = myHidDevice.Read(TIEMPO_ESPERA_USBHID)
                End If
                If Sitio = 2 Then
                    myHidDeviceData2 = myHidDevice.Read(TIEMPO_ESPERA_USBHID)
                End If

                If Sitio = 3 Then
                    myHidDeviceData2 = myHidDevice.Read(TIEMPO_ESPERA_USBHID)
                End If

                If Sitio > 3 Then
                    myHidDeviceData2 = myHidDevice.Read(TIEMPO_ESPERA_USBHID)
                End If

            End If


            ' CARGAMOS EL VALOR A DEVOLVER
            For I = 1 To myHidDeviceData.Data.Length - 1
                Datos_USB2(I - 1) = myHidDeviceData.Data(I)
            Next

            If Interruptor = 2 Then
                For I = 1 To myHidDeviceData2.Data.Length - 1
                    Datos_USB2(I - 1 + 64) = myHidDeviceData2.Data(I)
                Next
            End If

            TRAZA("UsbHID 3.x:    " + Format(Sitio, "00") + "      " + Convertir_Datos_BloqueB(Datos_USB2))


            ' Both variables end up referring to the same 152-byte array, which is what is
            ' returned.
            Datos_Devueltos = Datos_USB2
            Buffer_USB_Entrada = Datos_Devueltos

SEGUIR:

            ' Event monitoring is turned off and the device closed after every exchange; the next
            ' call enumerates and opens it afresh.
            If Not myHidDevice Is Nothing Then myHidDevice.MonitorDeviceEvents = False
            If Sitio = 1 Then
                myHidDevice.CloseDevice()
                myHidDevice = Nothing
            End If

            If Sitio = 2 Then
                myHidDevice.CloseDevice()
                myHidDevice = Nothing
            End If
            If Sitio = 3 Then
                myHidDevice.CloseDevice()
                myHidDevice = Nothing
            End If

            If Sitio > 3 Then
                myHidDevice.CloseDevice()
                myHidDevice = Nothing
            End If


            Return Buffer_USB_Entrada


        Else

            ' We did not find a HID-class device
            ' Handle error with no devices attached (e.g. nothing happens)
        End If

' Reached by falling through when no device matches as well as by any exception; both return 76
' spaces, which Grabar_Bloque counts as an unconfirmed write.
Err_Grabar_Datos_UsbHID:
        If Not myHidDevice Is Nothing Then myHidDevice.MonitorDeviceEvents = False
        Return Encoding.Default.GetBytes(Space(76))
    End Function

    Public Function Grabar_Datos_IP(ByVal Sitio As Integer, ByVal Mensaje_Datos As String) As Byte()
        Dim Buffer_USB_Entrada() As Byte
        Dim Buffer_USB_Salida() As Byte
        Dim Buffer_IP_Entrada() As Byte
        Dim networkStream As System.Net.Sockets.NetworkStream
        Dim Num_Bytes_Leidos As Integer
        Dim Espera As Double

        Buffer_USB_Entrada = Encoding.Default.GetBytes(Space(76))

        ' Abrimos el Puerto IP:
        Abrir_Puerto_IP(Sitio)

        ' As in Leer_Datos_IP, a Sitio outside 1-16 leaves networkStream unset, so the CanWrite
        ' test raises into the caller.
        If Sitio = 1 Then  ' Parche 7
            networkStream = tcpClient01.GetStream()
        End If

        If Sitio = 2 Then  ' Parche 7
            networkStream = tcpClient02.GetStream()
        End If
        If Sitio = 3 Then  ' Parche 7
            networkStream = tcpClient03.GetStream()
        End If
        If Sitio = 4 Then  ' Parche 7
            networkStream = tcpClient04.GetStream()
        End If
        If Sitio = 5 Then  ' Parche 7
            networkStream = tcpClient05.GetStream()
        End If
        If Sitio = 6 Then  ' Parche 7
            networkStream = tcpClient06.GetStream()
        End If
        If Sitio = 7 Then  ' Parche 7
            networkStream = tcpClient07.GetStream()
        End If
        If Sitio = 8 Then  ' Parche 7
            networkStream = tcpClient08.GetStream()
        End If
        If Sitio = 9 Then  ' Parche 7
            networkStream = tcpClient09.GetStream()
        End If
        If Sitio = 10 Then  ' Parche 7
            networkStream = tcpClient10.GetStream()
        End If
        If Sitio = 11 Then  ' Parche 7
            networkStream = tcpClient11.GetStream()
        End If
        If Sitio = 12 Then  ' Parche 7
            networkStream = tcpClient12.GetStream()
        End If
        If Sitio = 13 Then  ' Parche 7
            networkStream = tcpClient13.GetStream()
        End If
        If Sitio = 14 Then  ' Parche 7
            networkStream = tcpClient14.GetStream()
        End If
        If Sitio = 15 Then  ' Parche 7
            networkStream = tcpClient15.GetStream()
        End If
        If Sitio = 16 Then  ' Parche 7
            networkStream = tcpClient16.GetStream()
        End If

        If networkStream.CanWrite And networkStream.CanRead Then

            Buffer_USB_Salida = System.Text.Encoding.Default.GetBytes(Mensaje_Datos)

            networkStream.Write(Buffer_USB_Salida, 0, Buffer_USB_Salida.Length)

            ReDim Buffer_IP_Entrada(0 To 75)

            Num_Bytes_Leidos = 0
            Espera = 0

            ' These prefixes expect no reply, so the polling is skipped and 76 spaces are
            ' returned.
            If Mid(Mensaje_Datos, 1, 3) = "@HW" Then GoTo SIGUEINDOLO
            If Mid(Mensaje_Datos, 1, 3) = "@W5" Then GoTo SIGUEINDOLO

            Do
                Num_Bytes_Leidos = Num_Bytes_Leidos + 1
                If Num_Bytes_Leidos > 100 Then
                    Exit Do
                End If

                Espera = Espera + 10

                ' The cap is reached only on the 100th poll, when Espera is already 1000, so the
                ' pause simply grows by 10 ms each time.
                If Espera > 1000 Then Espera = 1000

                If Espera = 0 Then GoTo REIN
                System.Threading.Thread.Sleep(Espera)
REIN:

                ' Tiene algo mas que leer.
                If networkStream.DataAvailable Then
                    ' Leer_Completo fills the 76-byte buffer; its content becomes the reply and
                    ' polling stops.
                    Leer_Completo(networkStream, Buffer_IP_Entrada, Mensaje_Datos)

                    Buffer_USB_Entrada = Buffer_IP_Entrada
                    Exit Do
                End If

            Loop

SIGUEINDOLO:
        End If

        ' Fin del TCP

        Return Buffer_USB_Entrada

    End Function

    Public Function Grabar_Datos_Usb(ByVal Sitio As Integer, ByVal Mensaje_Datos As String) As Byte()
        Dim MENSAJE As String = ""
        Dim Longitud_Lectura As UInt32
        Dim Buffer_USB_Salida() As Byte
        Dim Buffer_USB_Entrada() As Byte
        Dim winusbEntradaCT As Boolean
        Dim writeBytes As UInt32, readBytes As UInt32
        Dim writeLength As UInt32

        Longitud_Lectura = 76

        Buffer_USB_Salida = Encoding.Default.GetBytes(Space(76))

        Buffer_USB_Salida = Encoding.Default.GetBytes(Mensaje_Datos)

        Buffer_USB_Entrada = Encoding.Default.GetBytes(Space(76))

        writeLength = Convert.ToUInt32(Buffer_USB_Salida.Length)

        ' Enviamos el bloque deseado
        winusbEntradaCT = WinUsbDemo.WinUsbDevice.WinUsb_WritePipe(PelsaTo.myWinUsbDevice.myDevInfo.winUsbHandle, PelsaTo.myWinUsbDevice.myDevInfo.bulkOutPipe, Buffer_USB_Salida, writeLength, writeBytes, IntPtr.Zero)

        ' Frames with these prefixes return the 76 spaces set above without reading.
        If Mid(Mensaje_Datos, 1, 3) = "@HW" Then GoTo SIGUE_NO_LEER
        If Mid(Mensaje_Datos, 1, 3) = "@W5" Then GoTo SIGUE_NO_LEER

        ' Leemos el resultado recibido
        Buffer_USB_Entrada = Encoding.Default.GetBytes(Space(76))

        winusbEntradaCT = WinUsbDemo.WinUsbDevice.WinUsb_ReadPipe(PelsaTo.myWinUsbDevice.myDevInfo.winUsbHandle, PelsaTo.myWinUsbDevice.myDevInfo.bulkInPipe, Buffer_USB_Entrada, Longitud_Lectura, readBytes, IntPtr.Zero)

SIGUE_NO_LEER:

        Return Buffer_USB_Entrada

    End Function

    Public Sub Activar_Permanente_Rele(ByVal Sitio As String, ByVal Periferico As Integer, ByVal Rele As Integer)
        Call Manipular_Rele(Sitio, Periferico, Rele, "AP")
    End Sub

    Public Sub Accionar_Rele(ByVal Sitio As String, ByVal Periferico As Integer, ByVal Rele As Integer)
        Call Manipular_Rele(Sitio, Periferico, Rele, "AR")
    End Sub

    Public Sub Activar_Normal_Rele(ByVal Sitio As String, ByVal Periferico As Integer, ByVal Rele As Integer)
        Call Manipular_Rele(Sitio, Periferico, Rele, "AN")
    End Sub

    ''' <summary>
    ''' Builds and writes an 11-character relay command: prefix, four header characters, two
    ''' central-code characters, one character from the two-digit Periferico and one from a one-hot
    ''' relay mask. The reply from Grabar_Datos is discarded, so success is not confirmed. A missing
    ''' site row sends nothing; with no error handler, database errors reach the caller.
    ''' </summary>
    Public Sub Manipular_Rele(ByVal Sitio As String, ByVal Periferico As Integer, ByVal Rele As Integer, ByVal ActivarDesactivar As String)

        Dim bdMDB As New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
        Dim ADOOrdenCampos As New System.Data.OleDb.OleDbDataAdapter
        Dim DataSetOrdenCampos As New Data.DataSet
        Dim Consulta_SQL As String
        Dim Datos_Celda As String
        Dim Codigo_Central As String
        Dim Codigo_Sitio As String
        Dim cadena_encriptada As String
        Dim Numero_Periferico As String
        Dim Direccion_Rele_Binaria As String
        Dim mensaje_envio As String

        Dim TRegistro As DataRow

        ' Periferico 7 becomes "07", whose two digits are paired into one character like the code
        ' pairs below; values over 99 give three digits and only the first two are used.
        Numero_Periferico = Format(Periferico, "00")

        ' Abrimos la Base de Datos
        bdMDB.Open()

        '
        ' Ordenes --------------------------------------------------------------
        '
        ' Leemos la informacion de las Ordenes
        '
        Consulta_SQL = "Select * from FSites Where xSite = ?"
        ADOOrdenCampos = New System.Data.OleDb.OleDbDataAdapter(Consulta_SQL, bdMDB)
        ADOOrdenCampos.SelectCommand.Parameters.AddWithValue("@xSite", CInt(Sitio))

        ' Nos aseguramos que el Dataset está vacío:
        DataSetOrdenCampos.Clear()

        ADOOrdenCampos.SelectCommand.CommandText = Consulta_SQL
        ' Cargamos el dateset con el resutlado de la consulta.
        ADOOrdenCampos.Fill(DataSetOrdenCampos)

        ' Cerramos la Base de Datos
        bdMDB.Close()


        ' Si no está informado, nadie lo paga
        If DataSetOrdenCampos.Tables(0).Rows.Count = 0 Then
            Exit Sub
        End If

        ' Recuperamos los valores de la configuracion del Sitio:
        TRegistro = DataSetOrdenCampos.Tables(0).Rows(0)

        Codigo_Central = Trim(Validar(TRegistro.Item("xCodC")))
        Codigo_Sitio = Trim(Validar(TRegistro.Item("xCodS")))

        mensaje_envio = ""
        Datos_Celda = ""

        cadena_encriptada = Encriptar_Comunicacion(Codigo_Sitio, Codigo_Central)

        ' Pasamos el número de orden y lo encriptamos

        Datos_Celda = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 1, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 2, 1))))
        Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 3, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 4, 1))))
        Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 5, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 6, 1))))
        Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 7, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 8, 1))))

        mensaje_envio = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo_Central, 1, 1)) & Pasar_A_Binario(Mid(Codigo_Central, 2, 1))))
        mensaje_envio = mensaje_envio & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo_Central, 3, 1)) & Pasar_A_Binario(Mid(Codigo_Central, 4, 1))))

        '' ********************************** Parche 19/11/2012: OpcionesWin20
        '' Incluimos la opcion de relés permanentes AP
        Direccion_Rele_Binaria = ""
        ' Any other ActivarDesactivar leaves the prefix empty, so the frame starts directly with
        ' the header characters.
        If ActivarDesactivar = "AR" Then Direccion_Rele_Binaria = "@AR"

        If ActivarDesactivar = "AP" Then Direccion_Rele_Binaria = "@SR"
        If ActivarDesactivar = "AN" Then Direccion_Rele_Binaria = "@RR"


        Dim Numero_Orden_Ejecutar As String
        ' Rele 1 to 8 sets bit Rele-1 of the mask, so Rele 3 gives "00000100"; any other value
        ' keeps "00000000".
        Numero_Orden_Ejecutar = "00000000"
        If Rele = 1 Then Numero_Orden_Ejecutar = "00000001"
        If Rele = 2 Then Numero_Orden_Ejecutar = "00000010"
        If Rele = 3 Then Numero_Orden_Ejecutar = "00000100"
        If Rele = 4 Then Numero_Orden_Ejecutar = "00001000"
        If Rele = 5 Then Numero_Orden_Ejecutar = "00010000"
        If Rele = 6 Then Numero_Orden_Ejecutar = "00100000"
        If Rele = 7 Then Numero_Orden_Ejecutar = "01000000"
        If Rele = 8 Then Numero_Orden_Ejecutar = "10000000"

        ' With a recognized prefix the frame is 3 + 4 + 2 + 1 + 1 = 11 characters.
        mensaje_envio = Direccion_Rele_Binaria & Datos_Celda & mensaje_envio & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Numero_Periferico, 1, 1)) & Pasar_A_Binario(Mid(Numero_Periferico, 2, 1)))) & Chr(Pasar_Bits_A_Numero(Numero_Orden_Ejecutar))

        Grabar_Datos(Sitio, mensaje_envio)

    End Sub

    Public Sub Grabar_Fecha(ByVal Sitio As String, ByVal Dia As Integer, ByVal Mes As Integer, ByVal Anno As Integer)
        Dim bdMDB As New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
        Dim ADOOrdenCampos As New System.Data.OleDb.OleDbDataAdapter
        Dim DataSetOrdenCampos As New Data.DataSet
        Dim Consulta_SQL As String
        Dim Datos_Celda As String
        Dim Codigo_Central As String
        Dim Codigo_Sitio As String
        Dim cadena_encriptada As String
        Dim mensaje_envio As String

        Dim TRegistro As DataRow

        ' Abrimos la Base de Datos
        bdMDB.Open()

        '
        ' Ordenes para el Dispositivo
        '
        ' Leemos la informacion de las Ordenes
        '
        Consulta_SQL = "Select * from FSites Where xSite = ?"
        ADOOrdenCampos = New System.Data.OleDb.OleDbDataAdapter(Consulta_SQL, bdMDB)
        ' CInt(Sitio) fills the positional "?" placeholder; a non-numeric Sitio raises to the
        ' caller.
        ADOOrdenCampos.SelectCommand.Parameters.AddWithValue("@xSite", CInt(Sitio))

        ' Nos aseguramos que el Dataset está vacío:
        DataSetOrdenCampos.Clear()

        ADOOrdenCampos.SelectCommand.CommandText = Consulta_SQL
        ' Cargamos el dateset con el resutlado de la consulta.
        ADOOrdenCampos.Fill(DataSetOrdenCampos)

        ' Cerramos la Base de Datos
        bdMDB.Close()


        ' Si no está informado, nadie lo paga
        If DataSetOrdenCampos.Tables(0).Rows.Count = 0 Then
            Exit Sub
        End If

        ' Recuperamos los valores de la configuracion del Sitio:
        TRegistro = DataSetOrdenCampos.Tables(0).Rows(0)

        Codigo_Central = Trim(Validar(TRegistro.Item("xCodC")))
        Codigo_Sitio = Trim(Validar(TRegistro.Item("xCodS")))

        mensaje_envio = ""
        Datos_Celda = ""

        cadena_encriptada = Encriptar_Comunicacion(Codigo_Sitio, Codigo_Central)

        ' Pasamos el número de orden y lo encriptamos

        Datos_Celda = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 1, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 2, 1))))
        Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 3, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 4, 1))))
        Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 5, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 6, 1))))
        Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 7, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 8, 1))))

        mensaje_envio = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo_Central, 1, 1)) & Pasar_A_Binario(Mid(Codigo_Central, 2, 1))))
        mensaje_envio = mensaje_envio & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo_Central, 3, 1)) & Pasar_A_Binario(Mid(Codigo_Central, 4, 1))))

        ' Chr receives the text "&H" & value, which VB converts to a number: Mes 9 gives &H9 = 9
        ' and Anno 24 gives &H24 = 36; a value with three or more digits exceeds one byte.
        mensaje_envio = "@F" & Chr("&H" & Dia) & Datos_Celda & mensaje_envio & Chr("&H" & Mes) & Chr("&H" & Anno)
        ' Grabamos el mensaje, si se acepta, dará un OK: @OK

        Grabar_Datos(Sitio, mensaje_envio)

    End Sub

    Public Sub Grabar_Hora(ByVal Sitio As Integer, ByVal Hora As Integer, ByVal Minuto As Integer, ByVal Segundo As Integer)
        Dim bdMDB As New System.Data.OleDb.OleDbConnection(CONEXIONMDB)
        Dim ADOOrdenCampos As New System.Data.OleDb.OleDbDataAdapter
        Dim DataSetOrdenCampos As New Data.DataSet
        Dim Consulta_SQL As String
        Dim Datos_Celda As String
        Dim Codigo_Central As String
        Dim Codigo_Sitio As String
        Dim cadena_encriptada As String
        Dim mensaje_envio As String

        Dim TRegistro As DataRow

        ' Abrimos la Base de Datos
        bdMDB.Open()

        '
        ' Ordenes para el Dispositivo
        '
        ' Leemos la informacion de las Ordenes
        '
        Consulta_SQL = "Select * from FSites Where xSite = " & Sitio
        ADOOrdenCampos = New System.Data.OleDb.OleDbDataAdapter(Consulta_SQL, bdMDB)

        ' Nos aseguramos que el Dataset está vacío:
        DataSetOrdenCampos.Clear()

        ADOOrdenCampos.SelectCommand.CommandText = Consulta_SQL
        ' Cargamos el dateset con el resutlado de la consulta.
        ADOOrdenCampos.Fill(DataSetOrdenCampos)

        ' Cerramos la Base de Datos
        bdMDB.Close()


        ' Si no está informado, nadie lo paga
        If DataSetOrdenCampos.Tables(0).Rows.Count = 0 Then
            Exit Sub
        End If

        ' Recuperamos los valores de la configuracion del Sitio:
        TRegistro = DataSetOrdenCampos.Tables(0).Rows(0)

        Codigo_Central = Trim(Validar(TRegistro.Item("xCodC")))
        Codigo_Sitio = Trim(Validar(TRegistro.Item("xCodS")))

        mensaje_envio = ""
        Datos_Celda = ""

        cadena_encriptada = Encriptar_Comunicacion(Codigo_Sitio, Codigo_Central)

        ' Pasamos el número de orden y lo encriptamos

        Datos_Celda = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 1, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 2, 1))))
        Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 3, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 4, 1))))
        Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 5, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 6, 1))))
        Datos_Celda = Datos_Celda & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(cadena_encriptada, 7, 1)) & Pasar_A_Binario(Mid(cadena_encriptada, 8, 1))))

        mensaje_envio = Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo_Central, 1, 1)) & Pasar_A_Binario(Mid(Codigo_Central, 2, 1))))
        mensaje_envio = mensaje_envio & Chr(Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Codigo_Central, 3, 1)) & Pasar_A_Binario(Mid(Codigo_Central, 4, 1))))

        ' Hour follows the prefix and minute and second follow the central code, the same layout
        ' as the date frame.
        mensaje_envio = "@D" & Chr("&H" & Hora) & Datos_Celda & mensaje_envio & Chr("&H" & Minuto) & Chr("&H" & Segundo)
        ' Grabamos el mensaje, si se acepta, dará un OK: @OK

        Grabar_Datos(Sitio, mensaje_envio)

    End Sub

    ''' <summary>
    ''' Integer division by the 64-byte block size: address 130 falls in block 2 (bytes 128-191),
    ''' and TOPE_MEMORIA 65535 in block 1023.
    ''' </summary>
    Public Function Convertir_A_Bloque(ByVal Direccion As Long) As Long
        Convertir_A_Bloque = Direccion \ 64
    End Function


End Module
