Imports System.IO
Imports System.Text
Imports System.Net
''' <summary>
''' Shows a camera recording in the AxMedia1 player control, starting at a date and time taken from
''' AllaDor2, and stops or closes itself once the player's timestamp passes the computed end time.
''' Visualizar_Video, run from Load, fills the start and end fields and starts playback. Timer1_Tick
''' then compares the player's position against those fields.
''' </summary>
Public Class AllaDor3
    ''' <summary>
    ''' Cached identifier from the device. Visualizar_Video requests it only while it is empty, and
    ''' playback only starts when it is non-empty.
    ''' </summary>
    Dim UID As String
    ''' <summary>
    ''' True until the first tick that sees a timestamp. It lets that first tick close the window
    ''' instead of just stopping playback.
    ''' </summary>
    Dim Sw_Inicio As Boolean
    ''' <summary>
    ''' Start and end of the clip, both in "yyyy:MM:dd:HH:mm:ss" form. Year is at character 1, month
    ''' at 6, day at 9, hour at 12, minute at 15 and second at 18, which is what every Mid call in
    ''' this class relies on.
    ''' </summary>
    Dim FechaHoraInicio As String
    Dim FechaHoraFin As String
    Dim Grabador As Integer
    Dim Camara As Integer
    Public Const ACTION_STOP As Integer = 0
    Public Const ACTION_LIVE As Integer = 1
    Public Const ACTION_PLAYBACK As Integer = 2
    Public Const PB_ACTION_STOP As Integer = 0
    Public Const PB_ACTION_PLAY As Integer = 1
    Public Const PB_ACTION_FORWARD As Integer = 2
    Public Const PB_ACTION_REVERSE As Integer = 3
    Public Const PB_ACTION_NEXT_IMAGE As Integer = 4
    Public Const PB_ACTION_PAUSE As Integer = 5
    ''' <summary>
    ''' Offset tables indexed by the device's timezone number. Cargar_GMT fills only indexes 1 to
    ''' 51. Index 0 and 52 to 100 stay zero, so those timezones mean no offset. An index above 100
    ''' would throw.
    ''' </summary>
    Public Tabla_Horas_GMT(100) As Double
    Public Tabla_Minutos_GMT(100) As Double
    ''' <summary>
    ''' Timezone index read from the device. Sw_Verano is set when the device reports summertime,
    ''' which adds one hour.
    ''' </summary>
    Dim GMT As Double
    Dim Sw_Verano As Boolean
    Private Sub AllaDor3_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Destroying the control and clearing the reference lets the wait loop in
        ' Espera_Conexion_Camara see Nothing and stop.
        AxMedia1.DestroyMethod()
        AxMedia1 = Nothing
        Timer1.Enabled = False
    End Sub
    Private Sub AllaDor3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Places the window in the bottom-right corner of the main window, 10 pixels in from each
        ' edge.
        Left = AllaDor2.Principal_Left + AllaDor2.Principal_Width - Me.Width - 10
        Top = AllaDor2.Principal_Top + AllaDor2.Principal_Height - Me.Height - 10
        lblVideo2.Text = ""
        FechaHoraInicio = ""
        FechaHoraFin = ""
        ' The tables must be filled before Visualizar_Video indexes them with the device timezone.
        Cargar_GMT()
        Timer1.Enabled = True
        Sw_Inicio = True
        Visualizar_Video(AllaDor2.Fecha_Video_General)
    End Sub
    ''' <summary>
    ''' The loop clears any previous values before the fixed entries are written. Each index holds
    ''' hours and, where set, minutes of the same sign. For example, index 15 means minus 3 hours 30
    ''' minutes and index 34 means plus 5 hours 45 minutes.
    ''' </summary>
    Private Sub Cargar_GMT()
        For I As Integer = 1 To 100
            Tabla_Horas_GMT(I) = 0
            Tabla_Minutos_GMT(I) = 0
        Next

        Tabla_Horas_GMT(1) = -14
        Tabla_Horas_GMT(2) = -13
        Tabla_Horas_GMT(3) = -12
        Tabla_Horas_GMT(4) = -11
        Tabla_Horas_GMT(5) = -10
        Tabla_Horas_GMT(6) = -9
        Tabla_Horas_GMT(7) = -8
        Tabla_Horas_GMT(8) = -7
        Tabla_Horas_GMT(9) = -6
        Tabla_Horas_GMT(10) = -5
        Tabla_Horas_GMT(11) = -5
        Tabla_Horas_GMT(12) = -4
        Tabla_Horas_GMT(13) = -4
        Tabla_Horas_GMT(14) = -4
        Tabla_Horas_GMT(15) = -3
        Tabla_Minutos_GMT(15) = -30
        Tabla_Horas_GMT(16) = -3
        Tabla_Horas_GMT(17) = -2
        Tabla_Horas_GMT(18) = -1
        Tabla_Horas_GMT(19) = 0
        Tabla_Horas_GMT(20) = 1
        Tabla_Horas_GMT(21) = 2
        Tabla_Horas_GMT(22) = 2
        Tabla_Horas_GMT(23) = 2
        Tabla_Horas_GMT(24) = 2
        Tabla_Horas_GMT(25) = 2
        Tabla_Horas_GMT(26) = 2
        Tabla_Horas_GMT(27) = 3
        Tabla_Horas_GMT(28) = 3
        Tabla_Horas_GMT(29) = 3
        Tabla_Minutos_GMT(29) = 30
        Tabla_Horas_GMT(30) = 4
        Tabla_Horas_GMT(31) = 4
        Tabla_Minutos_GMT(31) = 30
        Tabla_Horas_GMT(32) = 5
        Tabla_Horas_GMT(33) = 5
        Tabla_Minutos_GMT(33) = 30
        Tabla_Horas_GMT(34) = 5
        Tabla_Minutos_GMT(34) = 45
        Tabla_Horas_GMT(35) = 6
        Tabla_Horas_GMT(36) = 6
        Tabla_Minutos_GMT(36) = 30
        Tabla_Horas_GMT(37) = 7
        Tabla_Horas_GMT(38) = 8
        Tabla_Horas_GMT(39) = 9
        Tabla_Horas_GMT(40) = 9
        Tabla_Minutos_GMT(40) = 30
        Tabla_Horas_GMT(41) = 9
        Tabla_Minutos_GMT(41) = 30
        Tabla_Horas_GMT(42) = 10
        Tabla_Horas_GMT(43) = 10
        Tabla_Horas_GMT(44) = 11
        Tabla_Horas_GMT(45) = 11
        Tabla_Minutos_GMT(45) = 30
        Tabla_Horas_GMT(46) = 12
        Tabla_Horas_GMT(47) = 12
        Tabla_Horas_GMT(48) = 12
        Tabla_Horas_GMT(49) = 12
        Tabla_Horas_GMT(50) = 13
        Tabla_Horas_GMT(51) = 13
        Tabla_Minutos_GMT(51) = 45

    End Sub
    ''' <summary>
    ''' Runs while Timer1 is enabled. When the player has no timestamp, it only blanks the label.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim FechaHoraActual As Double
        Dim FechaHoraActual2 As String
        Dim DateCurrent As String
        Dim Valor1 As Double
        Dim Valor2 As Double
        If AxMedia1.Timestamp Then
            If Not Sw_Verano Then
                ' Turns the player's timestamp into device-local time by adding the table offset.
                ' For index 10 (minus 5 hours) with summertime on, the displayed time is the
                ' timestamp minus 4 hours.
                lblVideo2.Text = Format(DateAdd("n", Tabla_Minutos_GMT(CInt(GMT)), DateAdd("h", Tabla_Horas_GMT(CInt(GMT)), Convertir_TimeStamp_Date(AxMedia1.Timestamp))), "dd/MM/yyyy HH:mm:ss")
            Else
                lblVideo2.Text = Format(DateAdd("n", Tabla_Minutos_GMT(CInt(GMT)), DateAdd("h", Tabla_Horas_GMT(CInt(GMT)) + 1, Convertir_TimeStamp_Date(AxMedia1.Timestamp))), "dd/MM/yyyy HH:mm:ss")
            End If
            ' The raw, unshifted timestamp is used for the comparison below, because
            ' FechaHoraInicio and FechaHoraFin are also kept in shifted (UTC-side) time.
            FechaHoraActual2 = Format(Convertir_TimeStamp_Date(AxMedia1.Timestamp), "dd/MM/yyyy HH:mm:ss")
            DateCurrent = Mid(FechaHoraFin, 9, 2) & "/" & Mid(FechaHoraFin, 6, 2) & "/" & Mid(FechaHoraFin, 1, 4) & " " & Mid(FechaHoraFin, 12, 2) & ":" & Mid(FechaHoraFin, 15, 2) & ":" & Mid(FechaHoraFin, 18, 2)
            ' Joins the fields largest unit first, as yyyyMMddHHmmss, so that the values from
            ' AllaDor2.Valor compare in chronological order.
            FechaHoraActual = AllaDor2.Valor(Mid(FechaHoraActual2, 7, 4) & Mid(FechaHoraActual2, 4, 2) & Mid(FechaHoraActual2, 1, 2) & Mid(FechaHoraActual2, 12, 2) & Mid(FechaHoraActual2, 15, 2) & Mid(FechaHoraActual2, 18, 2))
            Valor1 = AllaDor2.Valor(Mid(FechaHoraFin, 1, 4) & Mid(FechaHoraFin, 6, 2) & Mid(FechaHoraFin, 9, 2) & Mid(FechaHoraFin, 12, 2) & Mid(FechaHoraFin, 15, 2) & Mid(FechaHoraFin, 18, 2))
            Valor2 = AllaDor2.Valor(Mid(FechaHoraInicio, 1, 4) & Mid(FechaHoraInicio, 6, 2) & Mid(FechaHoraInicio, 9, 2) & Mid(FechaHoraInicio, 12, 2) & Mid(FechaHoraInicio, 15, 2) & Mid(FechaHoraInicio, 18, 2))
            ' On the first timestamped tick, if the player is already past the end, the window
            ' closes at once instead of showing a stale frame.
            If Sw_Inicio Then
                If FechaHoraActual > Valor1 Then
                    Timer1.Enabled = False
                    AxMedia1.Visible = False
                    Close()
                    Exit Sub
                End If
            End If
            ' On later ticks, passing the end only stops playback and the timer, and the window
            ' stays open.
            If FechaHoraActual > Valor1 Then
                btnStop_Click()
            End If
            Sw_Inicio = False
            AxMedia1.Visible = True
        Else
            lblVideo2.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Sends the stop action to the device and disables the timer so no further end checks run.
    ''' </summary>
    Private Sub btnStop_Click()
        Reproducir(ACTION_STOP, 0)
        Timer1.Enabled = False
    End Sub
    ''' <summary>
    ''' FechaPlay must use the same "yyyy:MM:dd:HH:mm:ss" layout as the fields. Any error from here
    ''' on is caught by ActionError, which stops the timer and shows the message in the label.
    ''' </summary>
    Private Sub Visualizar_Video(ByVal FechaPlay As String)
        Dim connResponse As Integer
        Dim UTCTime As DateTime
        Dim Sesudo As Double
        On Error GoTo ActionError
        Grabador = AllaDor2.Grabador_General
        Camara = AllaDor2.Camara_General
        Dim Scheme As String
        If UID = "" Then
            ' The request sends the user and password as HTTP Basic credentials, Base64 of
            ' "user:password".
            Dim uriGetUid As New Uri("http://" & AllaDor2.IP & ":" & AllaDor2.Puertohttp & "/system/getuid.cgi")
            Dim encoding As System.Text.ASCIIEncoding = New System.Text.ASCIIEncoding()
            Dim b() As Byte = encoding.GetBytes(AllaDor2.Usuario & ":" & AllaDor2.Pw)
            Dim wrGetUid As System.Net.HttpWebRequest
            Dim wrGetUidRes As System.Net.HttpWebResponse
            Dim srGetUid As System.IO.StreamReader
            Dim UIDResultado As String, Inicio As Integer, Longitud As Integer
            Scheme = uriGetUid.Scheme
            If Scheme = Uri.UriSchemeHttp Then
                wrGetUid = System.Net.WebRequest.Create(uriGetUid)
                wrGetUid.Headers.Add(HttpRequestHeader.Authorization, "Basic " + Convert.ToBase64String(b, 0, b.Length))
                wrGetUid.Method = "POST"
                wrGetUidRes = wrGetUid.GetResponse
                srGetUid = New System.IO.StreamReader(wrGetUidRes.GetResponseStream())
                UIDResultado = srGetUid.ReadToEnd()
                wrGetUidRes.Close()
                ' The UID is the text after "uid=" up to the next line feed. Mid is 1-based, hence
                ' Inicio + 1.
                Inicio = UIDResultado.IndexOf("uid=") + Len("uid=")
                Longitud = UIDResultado.Substring(Inicio).IndexOf(ControlChars.Lf)
                UID = Mid(UIDResultado, Inicio + 1, Longitud)
            End If
        End If
        Dim FechaPlayLoad As DateTime
        FechaPlayLoad = CDate(Mid(FechaPlay, 9, 2) & "/" & Mid(FechaPlay, 6, 2) & "/" & Mid(FechaPlay, 1, 4) & " " & Mid(FechaPlay, 12, 2) & ":" & Mid(FechaPlay, 15, 2) & ":" & Mid(FechaPlay, 18, 2))
        ' Moves the start back by the preamble seconds plus one. With a 10-second preamble,
        ' playback starts 11 seconds before the requested moment.
        FechaPlayLoad = DateAdd("s", (AllaDor2.Segundos_Preambulo_General * -1) - 1, FechaPlayLoad)
        FechaHoraInicio = Format(FechaPlayLoad, "yyyy:MM:dd:HH:mm:ss")
        ' Recuperar el GMT ********************************
        Sw_Verano = False
        GMT = 0
        Dim HoraGMT As Double
        Dim MinutosGMT As Double
        Dim Cadena As String
        Dim uriGetSystem As New Uri("http://" & AllaDor2.IP & ":" & AllaDor2.Puertohttp & "/param.cgi?action=get&group=svr.system")
        Dim encoding2 As System.Text.ASCIIEncoding = New System.Text.ASCIIEncoding()
        Dim b2() As Byte = encoding2.GetBytes(AllaDor2.Usuario & ":" & AllaDor2.Pw)
        Dim wrGetSystem As System.Net.HttpWebRequest
        Dim wrGetSystemRes As System.Net.HttpWebResponse
        Dim srGetSystem As System.IO.StreamReader
        Dim resultSystem As String
        HoraGMT = 0
        MinutosGMT = 0
        Scheme = uriGetSystem.Scheme
        If Scheme = Uri.UriSchemeHttp Then
            wrGetSystem = System.Net.WebRequest.Create(uriGetSystem)
            wrGetSystem.Headers.Add(HttpRequestHeader.Authorization, "Basic " + Convert.ToBase64String(b2, 0, b2.Length))
            wrGetSystem.Method = "POST"
            wrGetSystemRes = wrGetSystem.GetResponse
            srGetSystem = New System.IO.StreamReader(wrGetSystemRes.GetResponseStream())
            resultSystem = srGetSystem.ReadToEnd()
            Cadena = resultSystem
            If InStr(Cadena, ":") > 0 Then
                ' Drops the first 16 characters of the reply before the keys are searched. If the
                ' reply contains no ":", FechaHoraInicio stays in local, unshifted time.
                Cadena = Trim(Mid(Cadena, 17, Len(Cadena)))

                If InStr(Cadena, "svr.system.summertime") <> 0 Then
                    ' The key name is 21 characters long. Adding 22 skips the key and the
                    ' following character and reads the one-character flag.
                    If AllaDor2.Valor(Mid(Cadena, (InStr(Cadena, "svr.system.summertime") + 22), 1)) = 1 Then
                        Sw_Verano = True
                    End If
                End If

                If InStr(Cadena, "svr.system.timezone") <> 0 Then
                    ' The key name is 19 characters long. Adding 20 skips it and the next
                    ' character and reads two characters as the table index.
                    GMT = AllaDor2.Valor(Mid(Cadena, (InStr(Cadena, "svr.system.timezone") + 20), 2))
                End If
                HoraGMT = Tabla_Horas_GMT(CInt(GMT))
                MinutosGMT = Tabla_Minutos_GMT(CInt(GMT))
                UTCTime = FechaPlayLoad
                ' Converts local time back to UTC by removing the summer hour and then the table
                ' offset. For index 10 (minus 5 hours) with summertime on, the start moves 4 hours
                ' later.
                If Sw_Verano Then
                    UTCTime = DateAdd("h", -1, UTCTime)
                End If
                UTCTime = DateAdd("h", (-1 * HoraGMT), UTCTime)
                UTCTime = DateAdd("n", (-1 * MinutosGMT), UTCTime)
                FechaHoraInicio = Format(UTCTime, "yyyy:MM:dd:HH:mm:ss")
            End If
            wrGetSystemRes.Close()
        End If
        FechaPlay = FechaHoraInicio
        FechaPlayLoad = CDate(Mid(FechaPlay, 9, 2) & "/" & Mid(FechaPlay, 6, 2) & "/" & Mid(FechaPlay, 1, 4) & " " & Mid(FechaPlay, 12, 2) & ":" & Mid(FechaPlay, 15, 2) & ":" & Mid(FechaPlay, 18, 2))
        ' The end is the converted start plus preamble plus postamble. With a preamble of 10
        ' seconds and a postamble of 20, the end falls 19 seconds after the requested moment.
        FechaPlayLoad = DateAdd("s", (AllaDor2.Segundos_Preambulo_General) + (AllaDor2.Segundos_PostAmbulo_General), FechaPlayLoad)
        UTCTime = FechaPlayLoad
        FechaHoraFin = Format(UTCTime, "yyyy:MM:dd:HH:mm:ss")
        If UID <> "" Then
            connResponse = AxMedia1.PlayStartMethod(AllaDor2.IP, AllaDor2.Puerto, AllaDor2.Usuario, AllaDor2.Pw, UID)
            Sesudo = 0
            AxMedia1.PlayControlMethod(ACTION_PLAYBACK, Camara, UID)
            ' Polls AllaDor2.Esperar up to three times while the control's ConnectionStatus is
            ' below 48. It then hands off to Espera_Conexion_Camara for the longer wait.
            Do While Sesudo < 3 And AxMedia1.ConnectionStatus < 48
                AllaDor2.Esperar(1)
                Sesudo = Sesudo + 1
            Loop
            Timer1.Enabled = True
            ' Sends the play command with the UTC-side start time once the control is connected.
            Espera_Conexion_Camara(FechaPlay)
        Else

        End If
        Exit Sub
ActionError:
        Timer1.Enabled = False
        lblVideo2.Text = Err.Description
    End Sub
    ''' <summary>
    ''' Loops up to 100000 times with at least a millisecond's sleep each time. If the control never
    ''' reaches status 48, the timer is disabled and nothing is played.
    ''' </summary>
    Private Sub Espera_Conexion_Camara(ByVal FechaPlay As String)
        Dim Contador As Double
        Do
            ' Closing the window while this waits destroys the player (FormClosing).
            If AxMedia1 Is Nothing Then Exit Do
            If AxMedia1.ConnectionStatus >= 48 Then
                Reproducir(PB_ACTION_PLAY, FechaPlay)
                Exit Do
            Else
                Contador = Contador + 1
                If Contador > 100000 Then
                    Timer1.Enabled = False
                    Exit Do
                End If
            End If
            ' A millisecond between checks, with the window and the control handling their messages.
            System.Threading.Thread.Sleep(1)
            Application.DoEvents()
        Loop
    End Sub
    ''' <summary>
    ''' Accion and Instante are untyped, so integer actions and the start string both pass through.
    ''' The action goes into the action parameter and the instant into the timestamp parameter of
    ''' the request. The function returns the device's reply body, or an empty string when the URI
    ''' is not plain HTTP.
    ''' </summary>
    Private Function Reproducir(ByVal Accion, ByVal Instante) As String
        Dim Retorno As String
        Retorno = ""
        Dim IPTmp As String
        Dim PuertoHttpTmp As String
        Dim GrabadorCor As String
        Dim CamaraCor As String
        Dim UsuarioTmp As String
        Dim PasswordTmp As String
        Dim FechaPlay As String
        IPTmp = AllaDor2.IP
        PuertoHttpTmp = AllaDor2.Puertohttp
        UsuarioTmp = AllaDor2.Usuario
        PasswordTmp = AllaDor2.Pw
        GrabadorCor = UID
        CamaraCor = Accion
        FechaPlay = Instante
        Dim uriPlayStart As Uri
        Dim wrPlayStart As System.Net.HttpWebRequest
        Dim wrPlayStartRes As System.Net.HttpWebResponse
        Dim srPlayStart As System.IO.StreamReader
        Dim resultPlayStart As String
        ' UID is sent in the uid parameter, so a play or stop request needs it already set by
        ' Visualizar_Video.
        uriPlayStart = New Uri("http://" & IPTmp & ":" & PuertoHttpTmp & "/system/playbackctrl.cgi" & "?uid=" & GrabadorCor & "&action=" & CamaraCor & "&timestamp=" & FechaPlay)
        Dim encoding As System.Text.ASCIIEncoding = New System.Text.ASCIIEncoding()
        Dim b() As Byte = encoding.GetBytes(UsuarioTmp & ":" & PasswordTmp)
        If uriPlayStart.Scheme = Uri.UriSchemeHttp Then
            wrPlayStart = System.Net.WebRequest.Create(uriPlayStart)
            wrPlayStart.Headers.Add(HttpRequestHeader.Authorization, "Basic " + Convert.ToBase64String(b, 0, b.Length))
            wrPlayStart.Method = "POST"
            wrPlayStartRes = wrPlayStart.GetResponse
            srPlayStart = New System.IO.StreamReader(wrPlayStartRes.GetResponseStream())
            resultPlayStart = srPlayStart.ReadToEnd()
            ' Closing the response releases the connection before the body text is returned.
            wrPlayStartRes.Close()
            Retorno = resultPlayStart
        End If
        Return Retorno
    End Function
    ''' <summary>
    ''' Treats the value as seconds counted from the Unix epoch and returns the resulting date.
    ''' Fractional seconds are handled by DateAdd.
    ''' </summary>
    Function Convertir_TimeStamp_Date(ByVal Timestamp As Double) As Date
        Return DateAdd("s", Timestamp, "01-01-1970")
    End Function
    Private Sub AxMedia1_OnMDTriggered(ByVal sender As Object, ByVal e As AxMEDIALib._DMediaEvents_OnMDTriggeredEvent) Handles AxMedia1.OnMDTriggered
    End Sub
End Class
