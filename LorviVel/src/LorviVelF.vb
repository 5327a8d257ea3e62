Imports System.Net.Sockets

Module LorviVelF

    Public Const PUERTO_COMUNICACION As Integer = 19760
    Public Const TOPE_MEMORIA As Integer = 65535
    Public Const TOPE_ERRORES_COMUNICACIONES As Integer = 4

    ''' <summary>
    ''' The bound is the top index, so each buffer holds 65536 elements, 0 through 65535. The USB
    ''' buffer stores Integers, not Bytes.
    ''' </summary>
    Public Bloque_Memoria(TOPE_MEMORIA) As Byte
    Public Bloque_MemoriaUSB(TOPE_MEMORIA) As Integer
    Public Error_Grabar_Datos As Boolean

    Public Const ACTION_STOP As Integer = 0
    Public Const ACTION_LIVE As Integer = 1
    Public Const ACTION_PLAYBACK As Integer = 2

    ''' <summary>
    ''' Playback codes reuse the values 0 to 2 of the ACTION_ set, so a stored number alone does not
    ''' say which set it came from.
    ''' </summary>
    Public Const PB_ACTION_STOP As Integer = 0
    Public Const PB_ACTION_PLAY As Integer = 1
    Public Const PB_ACTION_FORWARD As Integer = 2
    Public Const PB_ACTION_REVERSE As Integer = 3
    Public Const PB_ACTION_NEXT_IMAGE As Integer = 4
    Public Const PB_ACTION_PAUSE As Integer = 5

    Public Sw_Error_Abrir_Puerto As Boolean

    ''' <summary>
    ''' Each client is created once, when the module is initialized, and is shared by every caller.
    ''' </summary>
    Public tcpClient01 As New TcpClient()
    Public tcpClient02 As New TcpClient()
    Public tcpClient03 As New TcpClient()
    Public tcpClient04 As New TcpClient()
    Public tcpClient05 As New TcpClient()
    Public tcpClient06 As New TcpClient()
    Public tcpClient07 As New TcpClient()
    Public tcpClient08 As New TcpClient()
    Public tcpClient09 As New TcpClient()
    Public tcpClient10 As New TcpClient()
    Public tcpClient11 As New TcpClient()
    Public tcpClient12 As New TcpClient()
    Public tcpClient13 As New TcpClient()
    Public tcpClient14 As New TcpClient()
    Public tcpClient15 As New TcpClient()
    Public tcpClient16 As New TcpClient()
    Public tcpClient901 As New TcpClient()

    Public Const TIEMPO_ESPERA_USBHID As Integer = 8000

    ''' <summary>
    ''' Starts at 0, and the address starts as Nothing until first assigned.
    ''' </summary>
    Public Anterior_Tick_Dyndns As Double
    Public Anterior_IP_Dyndns As String
    Private Anterior_Nombre_Dyndns As String

    ''' <summary>
    ''' The panel's or plate reader's address (xIP, xIPLec...) as IPAddress.Parse takes it. A
    ''' numeric address is returned as it is. A host name (dynamic DNS) is looked up and its IPv4
    ''' address kept for a minute in Anterior_IP_Dyndns, so the timers don't resolve it on every
    ''' tick. A name that cannot be resolved is returned unchanged.
    ''' </summary>
    Public Function Convertir_IP(ByVal Direccion As String) As String
        Dim Ip As System.Net.IPAddress = Nothing

        Direccion = Trim(Direccion)
        If Direccion = "" OrElse System.Net.IPAddress.TryParse(Direccion, Ip) Then Return Direccion
        If Direccion = Anterior_Nombre_Dyndns And Anterior_IP_Dyndns <> "" And Environment.TickCount - Anterior_Tick_Dyndns < 60000 Then
            Return Anterior_IP_Dyndns
        End If
        Try
            For Each Ip In System.Net.Dns.GetHostAddresses(Direccion)
                If Ip.AddressFamily = AddressFamily.InterNetwork Then
                    Anterior_Nombre_Dyndns = Direccion
                    Anterior_IP_Dyndns = Ip.ToString
                    Anterior_Tick_Dyndns = Environment.TickCount
                    Return Anterior_IP_Dyndns
                End If
            Next
        Catch ex As Exception
        End Try
        Return Direccion
    End Function

End Module
