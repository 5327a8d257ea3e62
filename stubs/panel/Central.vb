' Stand-in for the access-control panel that LorviVelF reaches over TCP when FConfig 105 is "IP"
' (FSites xIP / xPortIP), and, on a second port, for a door's IP plate reader (Lector.vb). No panel
' exists on this machine: this program keeps the panel's memory (1024 blocks of 64 bytes), its
' clock and its relay state, and answers each frame from them, as LorviVelF builds and checks it:
'   request: "@RB", 4 key bytes, the 2 bytes of xCodC, then 2 bytes: the block number in BCD or
'            the order's own values ("@F" and "@D" carry one value after the "@F" / "@D" and two
'            at the end); "@WB", "@W5" and "@WC" add 64 data bytes, 75 in all.
'   reply:   the 11 request bytes, 64 data bytes and LF, or for a write the 75 bytes and LF.
'            "@HW" and "@W5" get none (they are sent without reading one). A frame whose key is
'            not that of the codes given at the start gets "@E2", a block number out of range
'            "@E3", an order this panel does not know "@E4".
' Start: Panel.exe <port> <xCodS> <xCodC> [<reader port> [<reader xCodSLec> <reader xCodCLec>]]
' Port 0 takes a free port; "Panel 127.0.0.1:<port>" (and "Reader ...") is written once it answers.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Central

    Private Const BLOQUES As Integer = 1024
    ' The event log: lines of 7 bytes from block 512 to block 1023, the first line that starts with
    ' &HFA ends it. The panel starts with an empty log.
    Private Const PRIMER_BLOQUE_MOVIMIENTOS As Integer = 512
    Private Const SEGUNDOS_PULSO As Integer = 3

    Private Memoria(BLOQUES * 64 - 1) As Byte
    Private Clave_Central() As Byte
    Private Desfase_Reloj As TimeSpan = TimeSpan.Zero
    ' Per door 1 to 31, bit n - 1 for relay n: relays held on by "@SR", and the end of each pulse
    ' of "@AR". Activados lists the held relays in the order they were set.
    Private Reles_Permanentes(31) As Byte
    Private Fin_Pulso(31, 8) As Date
    Private Activados As New List(Of Byte)
    Private Cerrojo As New Object

    Sub Main(ByVal Argumentos() As String)
        Dim Puerto As Integer

        If Argumentos.Length < 3 Then
            Console.WriteLine("Panel.exe <port> <xCodS> <xCodC> [<reader port> [<reader xCodSLec> <reader xCodCLec>]]")
            Exit Sub
        End If
        Clave_Central = Clave(Trim(Argumentos(1)), Trim(Argumentos(2)))
        For I As Integer = PRIMER_BLOQUE_MOVIMIENTOS * 64 To Memoria.Length - 1
            Memoria(I) = &HFA
        Next
        ' Block 5, bytes 34 to 37: the firmware date that Ctrl001 checks on connecting (from
        ' 12061301 to 40123101, two digits a byte).
        Memoria(5 * 64 + 34) = &H12
        Memoria(5 * 64 + 35) = &H6
        Memoria(5 * 64 + 36) = &H13
        Memoria(5 * 64 + 37) = &H1
        Puerto = Escuchar(Valor(Argumentos(0)), AddressOf Atender_Central)
        Console.WriteLine("Panel 127.0.0.1:" & Puerto)
        If Argumentos.Length > 3 Then
            Puerto = Escuchar(Valor(Argumentos(3)), AddressOf Lector.Atender_Lector)
            If Argumentos.Length > 5 Then
                Lector.Iniciar(Puerto, Trim(Argumentos(4)), Trim(Argumentos(5)))
            Else
                Lector.Iniciar(Puerto, Trim(Argumentos(1)), Trim(Argumentos(2)))
            End If
            Console.WriteLine("Reader 127.0.0.1:" & Puerto)
        End If
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Private Function Atender_Central(ByVal Trama() As Byte) As Byte()
        Dim Orden As String = Chr(Trama(0)) & Chr(Trama(1)) & Chr(Trama(2))
        Dim Datos(63) As Byte
        Dim Ahora As Date

        If Orden = "@HW" Or Orden = "@W5" Then
            If Orden = "@W5" And Clave_Correcta(Trama, Clave_Central) Then
                SyncLock Cerrojo
                    Atender_Bloque(Memoria, Trama)
                End SyncLock
            End If
            Return Nothing
        End If
        If Not Clave_Correcta(Trama, Clave_Central) Then Return Respuesta_Error("2")
        SyncLock Cerrojo
            Select Case Orden
                Case "@RB", "@WB"
                    Return Atender_Bloque(Memoria, Trama)
                Case "@RO"
                    Datos = Estado_Reles()
                Case "@RI"
                    ' Byte door - 1 would hold the inputs of doors 1 to 31: no input moves here,
                    ' so all stay at rest.
                Case "@EE"
                    ' Day, month, year, hour, minute and second, two digits a byte.
                    Ahora = Date.Now + Desfase_Reloj
                    Datos(0) = BCD(Ahora.Day)
                    Datos(1) = BCD(Ahora.Month)
                    Datos(2) = BCD(Ahora.Year Mod 100)
                    Datos(3) = BCD(Ahora.Hour)
                    Datos(4) = BCD(Ahora.Minute)
                    Datos(5) = BCD(Ahora.Second)
                Case "@AR", "@SR", "@RR"
                    ' Byte 9 is the door in BCD, byte 10 one bit a relay.
                    If Numero_BCD(Trama(9)) < 1 Or Numero_BCD(Trama(9)) > 31 Then Return Respuesta_Error("3")
                    Manipular_Rele(Orden, Numero_BCD(Trama(9)), Trama(10))
                Case Else
                    If Not Poner_Reloj(Trama) Then Return Respuesta_Error("4")
            End Select
        End SyncLock
        Return Respuesta(Trama, Datos)
    End Function

    ''' <summary>
    ''' The data of "@RO", as Ctrl069 and Ctrl001 read it: byte door - 1 holds the outputs of doors 1
    ''' to 31; bytes 31 to 34 flag the door boards that answer (all of them); bytes 43 to 50 list
    ''' the relays held on (relay - 1 in the top 3 bits, the door in the low 5); byte 51 is 11,
    ''' which says that byte 52 holds the active plans (bits 0 to 3) and the free-access group (bit
    ''' 4). The panel keeps those in block 5, byte 38, where Ctrl001 reads the saved ones.
    ''' </summary>
    Private Function Estado_Reles() As Byte()
        Dim Datos(63) As Byte

        For Puerta As Integer = 1 To 31
            Datos(Puerta - 1) = Reles_Permanentes(Puerta)
            For Rele As Integer = 1 To 8
                If Fin_Pulso(Puerta, Rele) > Date.Now Then Datos(Puerta - 1) = Datos(Puerta - 1) Or (1 << (Rele - 1))
            Next
        Next
        For I As Integer = 31 To 34
            Datos(I) = &HFF
        Next
        For I As Integer = 0 To Math.Min(Activados.Count, 8) - 1
            Datos(43 + I) = Activados(I)
        Next
        Datos(51) = 11
        Datos(52) = Memoria(5 * 64 + 38)
        Return Datos
    End Function

    ''' <summary>
    ''' "@AR" turns on each relay of the mask for SEGUNDOS_PULSO seconds, "@SR" holds it on, "@RR"
    ''' returns it to normal.
    ''' </summary>
    Private Sub Manipular_Rele(ByVal Orden As String, ByVal Puerta As Integer, ByVal Mascara As Byte)
        Dim Hueco As Byte

        For Rele As Integer = 1 To 8
            If (Mascara And (1 << (Rele - 1))) <> 0 Then
                Hueco = ((Rele - 1) << 5) Or Puerta
                If Orden = "@AR" Then Fin_Pulso(Puerta, Rele) = Date.Now.AddSeconds(SEGUNDOS_PULSO)
                If Orden = "@SR" And Not Activados.Contains(Hueco) Then
                    Reles_Permanentes(Puerta) = Reles_Permanentes(Puerta) Or (1 << (Rele - 1))
                    Activados.Add(Hueco)
                End If
                If Orden = "@RR" Then
                    Fin_Pulso(Puerta, Rele) = Date.MinValue
                    Reles_Permanentes(Puerta) = Reles_Permanentes(Puerta) And Not (1 << (Rele - 1))
                    Activados.Remove(Hueco)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' "@F" sets the date (day in byte 2, month and two-digit year in bytes 9 and 10), "@D" the time
    ''' (hour, minute, second in the same places), all in BCD. False for any other order or value.
    ''' </summary>
    Private Function Poner_Reloj(ByVal Trama() As Byte) As Boolean
        Dim Ahora As Date = Date.Now + Desfase_Reloj
        Dim A As Integer = Numero_BCD(Trama(2))
        Dim B As Integer = Numero_BCD(Trama(9))
        Dim C As Integer = Numero_BCD(Trama(10))

        If A < 0 Or B < 0 Or C < 0 Then Return False
        If Chr(Trama(1)) = "F" Then
            If B < 1 Or B > 12 Or A < 1 Or A > Date.DaysInMonth(2000 + C, B) Then Return False
            Ahora = New Date(2000 + C, B, A) + Ahora.TimeOfDay
        ElseIf Chr(Trama(1)) = "D" Then
            If A > 23 Or B > 59 Or C > 59 Then Return False
            Ahora = Ahora.Date + New TimeSpan(A, B, C)
        Else
            Return False
        End If
        Desfase_Reloj = Ahora - Date.Now
        Return True
    End Function

    ''' <summary>
    ''' The 6 bytes that follow the order in every frame: the key that LorviVelF packs from
    ''' Encriptar_Comunicacion(xCodS, xCodC), then the first four digits of xCodC, two a byte.
    ''' </summary>
    Public Function Clave(ByVal Codigo_Site As String, ByVal Codigo As String) As Byte()
        Dim Sitio_Encriptado As String = Encriptar_Comunicacion(Codigo_Site, Codigo)

        Return New Byte() {Empaquetar(Sitio_Encriptado, 1), Empaquetar(Sitio_Encriptado, 3), Empaquetar(Sitio_Encriptado, 5), _
                           Empaquetar(Sitio_Encriptado, 7), Empaquetar(Codigo, 1), Empaquetar(Codigo, 3)}
    End Function

    ' Two characters of Texto from Posicion, packed into one byte as the program's callers do.
    Public Function Empaquetar(ByVal Texto As String, ByVal Posicion As Integer) As Byte
        Return Pasar_Bits_A_Numero(Pasar_A_Binario(Mid(Texto, Posicion, 1)) & Pasar_A_Binario(Mid(Texto, Posicion + 1, 1)))
    End Function

    Public Function Clave_Correcta(ByVal Trama() As Byte, ByVal Clave() As Byte) As Boolean
        For I As Integer = 0 To 5
            If Trama(I + 3) <> Clave(I) Then Return False
        Next
        Return True
    End Function

    ' A BCD byte as its number (&H23 is 23), or -1 when a digit is not decimal.
    Public Function Numero_BCD(ByVal Dato As Byte) As Integer
        If Dato >> 4 > 9 Or (Dato And 15) > 9 Then Return -1
        Return (Dato >> 4) * 10 + (Dato And 15)
    End Function

    Public Function BCD(ByVal Numero As Integer) As Byte
        Return (Numero \ 10) * 16 + Numero Mod 10
    End Function

    ' The block number of bytes 9 and 10, four digits in BCD (&H10 &H23 is block 1023), or -1.
    Public Function Numero_Bloque(ByVal Trama() As Byte) As Integer
        If Numero_BCD(Trama(9)) < 0 Or Numero_BCD(Trama(10)) < 0 Then Return -1
        Return Numero_BCD(Trama(9)) * 100 + Numero_BCD(Trama(10))
    End Function

    ''' <summary>
    ''' "@RB" answers with block Numero_Bloque of Memoria, "@WB" writes the frame's 64 bytes there.
    ''' </summary>
    Public Function Atender_Bloque(ByVal Memoria() As Byte, ByVal Trama() As Byte) As Byte()
        Dim Numero As Integer = Numero_Bloque(Trama)
        Dim Datos(63) As Byte

        If Numero < 0 Or Numero >= Memoria.Length \ 64 Then Return Respuesta_Error("3")
        If Trama(1) = Asc("W") Then
            Array.Copy(Trama, 11, Memoria, Numero * 64, 64)
            Return Respuesta(Trama, Nothing)
        End If
        Array.Copy(Memoria, Numero * 64, Datos, 0, 64)
        Return Respuesta(Trama, Datos)
    End Function

    ''' <summary>
    ''' 76 bytes: the 11 request bytes, the 64 bytes of Datos and LF; with Datos Nothing, the 75
    ''' bytes of a write and LF.
    ''' </summary>
    Public Function Respuesta(ByVal Trama() As Byte, ByVal Datos() As Byte) As Byte()
        Dim Linea(75) As Byte

        If Datos Is Nothing Then
            Array.Copy(Trama, Linea, 75)
        Else
            Array.Copy(Trama, Linea, 11)
            Array.Copy(Datos, 0, Linea, 11, 64)
        End If
        Linea(75) = 10
        Return Linea
    End Function

    Public Function Respuesta_Error(ByVal Codigo As String) As Byte()
        Dim Linea(75) As Byte

        Linea(0) = Asc("@")
        Linea(1) = Asc("E")
        Linea(2) = Asc(Codigo)
        Linea(75) = 10
        Return Linea
    End Function

    ''' <summary>
    ''' Listens on 127.0.0.1 at Puerto and answers each connection's frames with Atender on a thread
    ''' of its own. Returns the port taken.
    ''' </summary>
    Public Function Escuchar(ByVal Puerto As Integer, ByVal Atender As Func(Of Byte(), Byte())) As Integer
        Dim Oyente As New TcpListener(IPAddress.Loopback, Puerto)
        Dim Hilo As Thread

        Oyente.Start()
        Puerto = CType(Oyente.LocalEndpoint, IPEndPoint).Port
        Hilo = New Thread(Sub()
                              Do
                                  Dim Conversacion As New Thread(AddressOf Conversar)
                                  Conversacion.IsBackground = True
                                  Conversacion.Start(New Object() {Oyente.AcceptTcpClient(), Atender})
                              Loop
                          End Sub)
        Hilo.IsBackground = True
        Hilo.Start()
        Return Puerto
    End Function

    ''' <summary>
    ''' Cuts the bytes received into frames (75 bytes for "@WB", "@W5" and "@WC", 11 for the rest;
    ''' bytes before an "@" are dropped) and writes each reply in one piece, since LorviVelF takes
    ''' a reply with a single Read.
    ''' </summary>
    Private Sub Conversar(ByVal Parametros As Object)
        Dim Cliente As TcpClient = Parametros(0)
        Dim Atender As Func(Of Byte(), Byte()) = Parametros(1)
        Dim Recibido As New List(Of Byte)
        Dim Trozo(1023) As Byte
        Dim Leidos, Largo As Integer
        Dim Contestacion() As Byte

        Cliente.NoDelay = True
        Try
            Do
                Leidos = Cliente.GetStream().Read(Trozo, 0, Trozo.Length)
                If Leidos = 0 Then Exit Do
                Recibido.AddRange(New ArraySegment(Of Byte)(Trozo, 0, Leidos))
                Do
                    While Recibido.Count > 0 AndAlso Recibido(0) <> Asc("@") : Recibido.RemoveAt(0) : End While
                    If Recibido.Count < 3 Then Exit Do
                    Largo = 11
                    If Recibido(1) = Asc("W") And (Recibido(2) = Asc("B") Or Recibido(2) = Asc("5") Or Recibido(2) = Asc("C")) Then Largo = 75
                    If Recibido.Count < Largo Then Exit Do
                    Contestacion = Atender(Recibido.GetRange(0, Largo).ToArray())
                    Recibido.RemoveRange(0, Largo)
                    If Contestacion IsNot Nothing Then Cliente.GetStream().Write(Contestacion, 0, Contestacion.Length)
                Loop
            Loop
        Catch ex As System.IO.IOException
            ' The client went away.
        End Try
        Cliente.Close()
    End Sub

End Module
