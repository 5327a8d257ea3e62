Imports System.Data.OleDb
Imports System.Math
Imports System.Net.Sockets
Partial Module LorviVelF

    REM Interface By Ip

    ' --------------------------------------------------------------------------------
    ' Abrir el puerto de comunicacion para Agregar, Modificar y Eliminar
    ' --------------------------------------------------------------------------------
    Public Sub Abrir_Puerto_IP(ByVal Sitio)

        Dim Cnn As New OleDbConnection(CONEXIONMDB)
        Dim Tbl As New OleDbDataAdapter
        Dim Str As String
        Dim Ds As New DataSet
        Dim Row As DataRow
        Dim IP As String
        Dim Port As Integer
        Dim I As Integer

        On Error GoTo Error1
        ' Callers read this flag after the call. It stays False when the site has no row, when
        ' Sitio is outside 1 to 16, or when the client is already connected.
        Sw_Error_Abrir_Puerto = False
        Cnn.Open()
        Str = "Select * from FSites Where xSite = ?"
        Tbl = New OleDbDataAdapter(Str, Cnn)
        Tbl.SelectCommand.Parameters.AddWithValue("?", Sitio)
        Ds.Clear()
        Tbl.SelectCommand.CommandText = Str
        Tbl.Fill(Ds)
        Cnn.Close()

        If Ds.Tables(0).Rows.Count = 0 Then Exit Sub
        Row = Ds.Tables(0).Rows(0)

        Port = Trim(Validar(Row!xPortIP))
        IP = Convertir_IP(Trim(Validar(Row!xIP)))
        I = 0

Salir1:
        I = I + 1

        ' Each site number from 1 to 16 has its own shared client. A connected client is reused,
        ' so only the first call for a site, or the first call after a reset, opens a connection.
        If Sitio = 1 Then If Not tcpClient01.Connected Then tcpClient01.Connect(IP, Port)
        If Sitio = 2 Then If Not tcpClient02.Connected Then tcpClient02.Connect(IP, Port)
        If Sitio = 3 Then If Not tcpClient03.Connected Then tcpClient03.Connect(IP, Port)
        If Sitio = 4 Then If Not tcpClient04.Connected Then tcpClient04.Connect(IP, Port)
        If Sitio = 5 Then If Not tcpClient05.Connected Then tcpClient05.Connect(IP, Port)
        If Sitio = 6 Then If Not tcpClient06.Connected Then tcpClient06.Connect(IP, Port)
        If Sitio = 7 Then If Not tcpClient07.Connected Then tcpClient07.Connect(IP, Port)
        If Sitio = 8 Then If Not tcpClient08.Connected Then tcpClient08.Connect(IP, Port)
        If Sitio = 9 Then If Not tcpClient09.Connected Then tcpClient09.Connect(IP, Port)
        If Sitio = 10 Then If Not tcpClient10.Connected Then tcpClient10.Connect(IP, Port)
        If Sitio = 11 Then If Not tcpClient11.Connected Then tcpClient11.Connect(IP, Port)
        If Sitio = 12 Then If Not tcpClient12.Connected Then tcpClient12.Connect(IP, Port)
        If Sitio = 13 Then If Not tcpClient13.Connected Then tcpClient13.Connect(IP, Port)
        If Sitio = 14 Then If Not tcpClient14.Connected Then tcpClient14.Connect(IP, Port)
        If Sitio = 15 Then If Not tcpClient15.Connected Then tcpClient15.Connect(IP, Port)
        If Sitio = 16 Then If Not tcpClient16.Connected Then tcpClient16.Connect(IP, Port)
        Exit Sub

Error1:
        Cnn.Close()
        ' Only a failure on the first connect attempt is retried. A closed TcpClient cannot be
        ' connected again, so the site's client is replaced with a new one before resuming.
        If I = 1 Then
            If Sitio = 1 Then tcpClient01.Close() : tcpClient01 = New System.Net.Sockets.TcpClient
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
            Resume Salir1
        End If

        ' Reached on a database error (I = 0) or on the second failed connect (I = 2).
        Sw_Error_Abrir_Puerto = True

    End Sub

    ' --------------------------------------------------------------------------------
    ' Leer un Lector 
    ' --------------------------------------------------------------------------------
    Public Function Leer_Datos_IP_Lector(ByVal Sitio, ByVal Periferico, ByVal Mensaje_Datos) As Byte()
        Dim Cnn As New OleDbConnection(CONEXIONMDB)
        Dim Tbl As New OleDbDataAdapter
        Dim Str As String
        Dim Ds As New DataSet
        Dim Row As DataRow

        Dim Wnet As NetworkStream
        Dim Bytes As Byte()
        Dim RECE As Byte()
        Dim IP As String
        Dim Port As Integer

        ' Default reply for a door with no row: 76 spaces, the same length as the normal reply
        ' buffer.
        Dim Lect As Byte() = Text.Encoding.Default.GetBytes(Space(76))
        ' Status replies use this 8201-byte array, which holds a short code such as "NOIP" or
        ' "@E6" followed by zero bytes.
        Dim Vector(8200) As Byte

        On Error GoTo Error1

        Cnn.Open()
        Str = "Select * from FDoor Where xSite = ? and xDoor = ?"
        Tbl = New OleDbDataAdapter(Str, Cnn)
        Tbl.SelectCommand.Parameters.AddWithValue("?", Sitio)
        Tbl.SelectCommand.Parameters.AddWithValue("?", Periferico)
        Ds.Clear()
        Tbl.SelectCommand.CommandText = Str
        Tbl.Fill(Ds)
        Cnn.Close()

        If Ds.Tables(0).Rows.Count = 0 Then Return Lect
        Row = Ds.Tables(0).Rows(0)

        Port = Trim(Validar(Row!xPortLec))
        IP = Convertir_IP(Trim(Validar(Row!xIPLec)))
        ' When xchkExtern is "S", the external address and port replace the local ones.
        If Trim(Validar(Row!xchkExtern)) = "S" Then
            IP = Convertir_IP(Trim(Validar(Row!xIPLecExt)))
            Port = Trim(Validar(Row!xPortLecExt))
        End If
        If Trim(IP) = "" Then Return Lect
        If Trim(Port) = "" Then Return Lect

        Sw_Error_Abrir_Puerto = False
        ' The flag is cleared first so only this call's outcome is seen. On failure the caller
        ' gets "NOIP" and no message is sent.
        Call Abrir_Puerto_IP_Lector(Sitio, Periferico)

        If Sw_Error_Abrir_Puerto Then
            Vector(0) = Asc("N")
            Vector(1) = Asc("O")
            Vector(2) = Asc("I")
            Vector(3) = Asc("P")
            Return Vector
        End If

        ' The message and the reply go over tcpClient901, which is closed after every read, unlike
        ' the per-site panel clients.
        Wnet = tcpClient901.GetStream()
        Bytes = Text.Encoding.Default.GetBytes(Mensaje_Datos)
        Wnet.Write(Bytes, 0, Bytes.Length)

        ' New Byte(75) makes 76 bytes, indices 0 to 75. Leer_Completo receives it together with
        ' the stream and the sent message.
        RECE = New Byte(75) {}

        Leer_Completo(Wnet, RECE, Mensaje_Datos)
        Lect = RECE

        tcpClient901.Close()
        Return Lect
' Any error, including one in the lookup or on the stream, closes both the database connection and
' tcpClient901 and returns "@E6".
Error1:
        Cnn.Close()
        tcpClient901.Close()
        Vector(0) = Asc("@")
        Vector(1) = Asc("E")
        Vector(2) = Asc("6")
        Return Vector
    End Function

    ' --------------------------------------------------------------------------------
    ' Leer un Panel 
    ' --------------------------------------------------------------------------------
    Public Function Leer_Datos_IP(ByVal Sitio, ByVal Mensaje_Datos) As Byte()
        Dim Cnn As New OleDbConnection(CONEXIONMDB)
        Dim Tbl As New OleDbDataAdapter
        Dim Str As String
        Dim Ds As New DataSet
        Dim Row As DataRow

        Dim Wnet As NetworkStream
        Dim RECE As Byte()


        Dim Bytes As Byte()
        Dim IP As String
        Dim Port As Integer

        Dim Lect As Byte() = Text.Encoding.Default.GetBytes(Space(76))
        Dim Vector(8200) As Byte

        On Error GoTo Error1

        Cnn.Open()
        Str = "Select * from FSites Where xSite = ?"
        Tbl = New OleDbDataAdapter(Str, Cnn)
        Tbl.SelectCommand.Parameters.AddWithValue("?", Sitio)
        Ds.Clear()
        Tbl.SelectCommand.CommandText = Str
        Tbl.Fill(Ds)
        Cnn.Close()

        ' An unknown site returns 76 spaces before any socket is touched.
        If Ds.Tables(0).Rows.Count = 0 Then Return Lect
        Row = Ds.Tables(0).Rows(0)

        Port = Trim(Validar(Row!xPortIP))
        IP = Convertir_IP(Trim(Validar(Row!xIP)))

        Sw_Error_Abrir_Puerto = False
        ' Opens or reuses the site's client. Sw_Error_Abrir_Puerto reports whether that failed.
        Call Abrir_Puerto_IP(Sitio)

        If Sw_Error_Abrir_Puerto Then
            Vector(0) = Asc("N")
            Vector(1) = Asc("O")
            Vector(2) = Asc("I")
            Vector(3) = Asc("P")
            Return Vector
        End If

        ' Sitio selects the same client that Abrir_Puerto_IP connected. For a Sitio outside 1 to
        ' 16, Wnet stays Nothing, Write raises an error, and the caller gets "@E6".
        If Sitio = 1 Then Wnet = tcpClient01.GetStream()
        If Sitio = 2 Then Wnet = tcpClient02.GetStream()
        If Sitio = 3 Then Wnet = tcpClient03.GetStream()
        If Sitio = 4 Then Wnet = tcpClient04.GetStream()
        If Sitio = 5 Then Wnet = tcpClient05.GetStream()
        If Sitio = 6 Then Wnet = tcpClient06.GetStream()
        If Sitio = 7 Then Wnet = tcpClient07.GetStream()
        If Sitio = 8 Then Wnet = tcpClient08.GetStream()
        If Sitio = 9 Then Wnet = tcpClient09.GetStream()
        If Sitio = 10 Then Wnet = tcpClient10.GetStream()
        If Sitio = 11 Then Wnet = tcpClient11.GetStream()
        If Sitio = 12 Then Wnet = tcpClient12.GetStream()
        If Sitio = 13 Then Wnet = tcpClient13.GetStream()
        If Sitio = 14 Then Wnet = tcpClient14.GetStream()
        If Sitio = 15 Then Wnet = tcpClient15.GetStream()
        If Sitio = 16 Then Wnet = tcpClient16.GetStream()

        Bytes = Text.Encoding.Default.GetBytes(Mensaje_Datos)
        Wnet.Write(Bytes, 0, Bytes.Length)

        ' The client is left open after the read, so the next call for this site skips Connect in
        ' Abrir_Puerto_IP.
        RECE = New Byte(75) {}
        Leer_Completo(Wnet, RECE, Mensaje_Datos)
        Return RECE

' Unlike the door read, the site's client is not closed here, so a later call may reuse it if it
' still reports Connected.
Error1:
        Cnn.Close()
        Vector(0) = Asc("@")
        Vector(1) = Asc("E")
        Vector(2) = Asc("6")
        Return Vector
    End Function

    ' --------------------------------------------------------------------------------
    ' Leer un Panel 
    ' --------------------------------------------------------------------------------
    Public Function Leer_Datos_IP_Anterior(ByVal Sitio, ByVal Mensaje_Datos) As Byte()
        ' Opens a fresh client on each call instead of using the shared per-site clients, and
        ' closes it before returning.
        Dim ClienteConnection As New TcpClient
        Dim Cnn As New OleDbConnection(CONEXIONMDB)
        Dim Tbl As New OleDbDataAdapter
        Dim Str As String
        Dim Ds As New DataSet
        Dim Row As DataRow
        Dim IP As String
        Dim Port As Integer
        Dim Lect As Byte()

        Dim Mensaje As Byte()
        Dim BytesLeidos As Integer

        Dim NetStream As NetworkStream

        On Error GoTo Error1

        ' Each Traza call logs a numbered step, so the log shows the last step reached before a
        ' stall or an error.
        Traza("Leer_Datos_IP Proceso 1")
        ' 75 spaces are returned when the site has no row, when the address is empty, or when no
        ' data arrives within the wait.
        Lect = Text.Encoding.Default.GetBytes(Space(75))
        Traza("Leer_Datos_IP Proceso 2")
        Cnn.Open()
        Str = "Select * from FSites Where xSite = ?"
        Tbl = New OleDbDataAdapter(Str, Cnn)
        Tbl.SelectCommand.Parameters.AddWithValue("?", Sitio)
        Ds.Clear()
        Tbl.SelectCommand.CommandText = Str
        Tbl.Fill(Ds)
        Cnn.Close()

        If Ds.Tables(0).Rows.Count = 0 Then Return Lect
        Traza("Leer_Datos_IP Proceso 3")
        Row = Ds.Tables(0).Rows(0)

        Port = Valor(Validar(Row!xPortIP))
        IP = Convertir_IP(Trim(Validar(Row!xIP)))
        If IP = "" Then Return Lect

        ' The port read from xPortIP is replaced by PUERTO_COMUNICACION, so the stored port is not
        ' used for the connection.
        Port = PUERTO_COMUNICACION
        Traza("Leer_Datos_IP Proceso 4")
        ClienteConnection.Connect(IP, Port)
        Traza("Leer_Datos_IP Proceso 5")
        NetStream = ClienteConnection.GetStream()

        If NetStream.CanWrite And NetStream.CanRead Then
            Traza("Leer_Datos_IP Proceso 6")
            Mensaje = Text.Encoding.Default.GetBytes(Mensaje_Datos)
            Traza("Leer_Datos_IP Proceso 7")
            NetStream.Write(Mensaje, 0, Mensaje.Length)
            Traza("Leer_Datos_IP Proceso 8")
            ' A VB array bound is the last index, so this buffer holds ReceiveBufferSize + 1
            ' bytes. The whole buffer is returned, including bytes past the data actually read.
            Dim BytesRecibidos(ClienteConnection.ReceiveBufferSize) As Byte

            Traza("Leer_Datos_IP Proceso 9")
            BytesLeidos = 0
            ' Polls every 100 ms for up to 10000 rounds, which is about 1000 seconds. The first
            ' time data is available, a single Read is done and the loop ends, so only what that
            ' one Read returns is kept.
            Do
                Traza("Leer_Datos_IP Proceso 10")
                ' This counts polling rounds, not bytes. The loop exits once it passes 10000.
                BytesLeidos += 1
                Traza("Leer_Datos_IP Proceso 11")
                If BytesLeidos > 10000 Then Exit Do

                Traza("Leer_Datos_IP Proceso 12")
                Threading.Thread.Sleep(100)
                Traza("Leer_Datos_IP Proceso 13")
                If NetStream.DataAvailable Then
                    Traza("Leer_Datos_IP Proceso 14")
                    NetStream.Read(BytesRecibidos, 0, ClienteConnection.ReceiveBufferSize)
                    Traza("Leer_Datos_IP Proceso 15")
                    Lect = BytesRecibidos
                    Exit Do
                End If
                Traza("Leer_Datos_IP Proceso 16")
            Loop
        End If
        Traza("Leer_Datos_IP Proceso 17")
        ClienteConnection.Client.Disconnect(False)
        Traza("Leer_Datos_IP Proceso 18")
        ClienteConnection.Close()
        Traza("Leer_Datos_IP Proceso 19")
        Return Lect

' The error is shown to the user and Lect is returned as it stands: 75 spaces, or the receive
' buffer if the error came after the Read.
Error1:
        Cnn.Close()
        Visualizar_Error("LorviVelF - Leer_Datos_IP ")
        ClienteConnection.Close()
        Return Lect
    End Function

End Module
