''' <summary>
''' Plays back a recorded clip from a network video device in a small window at the lower right of
''' the main window, from a set number of seconds before a chosen moment to a set number after it.
''' Load positions the form, sets the first-tick flag and starts Timer1 before Visualizar_Video
''' connects AxMedia1, starts playback and stores the start and end stamps in FechaHoraInicio and
''' FechaHoraFin. Each Timer1 tick shows the current frame time and compares it with FechaHoraFin;
''' past that end, the first tick closes the form while later ticks only stop playback. Closing the
''' form releases AxMedia1 and stops the timer.
''' </summary>
Public Class AllaDor3Pan

    Private UID As String

    ''' <summary>
    ''' True from load until the end of the first timer tick; marks the one tick on which reaching
    ''' the end closes the form instead of only stopping playback.
    ''' </summary>
    Dim Sw_Inicio As Boolean
    ''' <summary>
    ''' Year, month, day, hour, minute and second sit at character positions 1, 6, 9, 12, 15 and 18
    ''' in both stamps, which Timer1_Tick relies on even though the end stamp uses colons as date
    ''' separators.
    ''' </summary>
    Dim FechaHoraInicio As String
    Dim FechaHoraFin As String

    Dim Grabador As Integer
    Dim Camara As Integer


    Public Const ACTION_STOP = 0
    Public Const ACTION_LIVE = 1
    Public Const ACTION_PLAYBACK = 2

    Public Const PB_ACTION_STOP = 0
    Public Const PB_ACTION_PLAY = 1
    Public Const PB_ACTION_FORWARD = 2
    Public Const PB_ACTION_REVERSE = 3
    Public Const PB_ACTION_NEXT_IMAGE = 4 '/* ipcamera only */
    Public Const PB_ACTION_PAUSE = 5

    ''' <summary>
    ''' Cargar_GMT fills entries 1 to 51 with an hour part and a minute part carrying the same sign
    ''' as the hour; every other entry holds zero.
    ''' </summary>
    Dim Tabla_Horas_GMT(100) As Double
    Dim Tabla_Minutos_GMT(100) As Double
    Dim GMT As Double

    Dim Sw_Verano As Boolean

    Private Sub AllaDor3Pan_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        AxMedia1.Close()
        AxMedia1 = Nothing
        Timer1.Enabled = False

    End Sub

    Private Sub AllaDor3Pan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Lines the form's right and bottom edges up 10 pixels inside those of the main window
        ' whose bounds AllaDor2 holds.
        Left = AllaDor2.Principal_Left + AllaDor2.Principal_Width - Width - 10
        Top = AllaDor2.Principal_Top + AllaDor2.Principal_Height - Height - 10

        lblVideo2.Text = ""

        FechaHoraInicio = ""
        FechaHoraFin = ""

        Cargar_GMT()

        ' Set before the timer starts so the first tick applies the close-on-end check.
        Sw_Inicio = True

        Timer1.Enabled = True

        Visualizar_Video(AllaDor2.Fecha_Video_General)

    End Sub


    Private Sub Cargar_GMT()

        ' Clears entries 1 to 100 first, so only the entries listed below end up non-zero.
        For i As Integer = 1 To 100
            Tabla_Horas_GMT(i) = 0
            Tabla_Minutos_GMT(i) = 0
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

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim str_frametime As String
        Dim Fecha_Actual As Date
        Dim FechaX_Cadena As String


        str_frametime = AxMedia1.GetFrameTime()
        ' Only the first 19 characters of the frame time are used; their fields are read at the
        ' same positions as the stored stamps.
        Fecha_Actual = Mid(str_frametime, 1, 19)
        lblVideo2.Text = Format(Fecha_Actual, "dd/MM/yyyy HH:mm:ss")

        FechaX_Cadena = Mid(str_frametime, 1, 19)

        str_frametime = Mid(FechaHoraFin, 9, 2) & "/" & Mid(FechaHoraFin, 6, 2) & "/" & Mid(FechaHoraFin, 1, 4) & " " & Mid(FechaHoraFin, 12, 2) & ":" & Mid(FechaHoraFin, 15, 2) & ":" & Mid(FechaHoraFin, 18, 2)

        ' Each stamp's six fields are joined into 14 digits, year first, so read as a number a
        ' later moment is larger; a frame at 12:00:21 against an end of 12:00:20 on the same day
        ' differs only in the last two digits, 21 > 20.
        Dim FechaVideo As Double = AllaDor2.Valor(Mid(FechaX_Cadena, 1, 4) & Mid(FechaX_Cadena, 6, 2) & Mid(FechaX_Cadena, 9, 2) & Mid(FechaX_Cadena, 12, 2) & Mid(FechaX_Cadena, 15, 2) & Mid(FechaX_Cadena, 18, 2))
        Dim FechaFin As Double = AllaDor2.Valor(Mid(FechaHoraFin, 1, 4) & Mid(FechaHoraFin, 6, 2) & Mid(FechaHoraFin, 9, 2) & Mid(FechaHoraFin, 12, 2) & Mid(FechaHoraFin, 15, 2) & Mid(FechaHoraFin, 18, 2))
        Dim FechaInicio As Double = AllaDor2.Valor(Mid(FechaHoraInicio, 1, 4) & Mid(FechaHoraInicio, 6, 2) & Mid(FechaHoraInicio, 9, 2) & Mid(FechaHoraInicio, 12, 2) & Mid(FechaHoraInicio, 15, 2) & Mid(FechaHoraInicio, 18, 2))

        ' A frame already past the end on the first tick closes the form without ever showing the
        ' control.
        If Sw_Inicio Then
            If FechaVideo > FechaFin Then
                Timer1.Enabled = False
                AxMedia1.Visible = False
                Close()
                Exit Sub
            End If
        End If

        ' On later ticks, passing the end only stops playback and the timer; the form stays open
        ' showing the last frame time.
        If FechaVideo > FechaFin Then
            btnStop_Click()
        End If

        Sw_Inicio = False
        AxMedia1.Visible = True

    End Sub

    ''' <summary>
    ''' Closing the control and disabling the timer ends polling, so no further tick compares frame
    ''' times.
    ''' </summary>
    Private Sub btnStop_Click()

        AxMedia1.Close()

        AxMedia1.ClearImage()
        Timer1.Enabled = False

    End Sub

    Private Sub Visualizar_Video(ByVal FechaPlay As String)

        ' Controlamos la salida del evento por si no está conectada.

        On Error GoTo Salir


        Dim Canal As Integer = 0

        Grabador = AllaDor2.Grabador_General

        Camara = AllaDor2.Camara_General


        AxMedia1.IPAddr = AllaDor2.IP
        AxMedia1.HttpPort = AllaDor2.Puertohttp
        AxMedia1.UserName = AllaDor2.Usuario
        AxMedia1.Password = AllaDor2.Pw

        AxMedia1.DeviceType = 1

        AxMedia1.Open()
        AxMedia1.Connect(AxMedia1.UID)

        ' FechaPlay must use the same field layout as the stored stamps; its fields are rearranged
        ' into day/month/year text and converted to a Date.
        Dim FechaInicio As Date = Mid(FechaPlay, 9, 2) & "/" & Mid(FechaPlay, 6, 2) & "/" & Mid(FechaPlay, 1, 4) & " " & Mid(FechaPlay, 12, 2) & ":" & Mid(FechaPlay, 15, 2) & ":" & Mid(FechaPlay, 18, 2)
        ' The start moves back by the preamble plus one extra second and the end below moves
        ' forward by the postamble; a moment of 12:00:00 with a preamble of 10 and a postamble of
        ' 20 gives 11:59:49 to 12:00:20.
        FechaInicio = DateAdd("s", -1 * AllaDor2.Segundos_Preambulo_General - 1, FechaInicio)
        FechaHoraInicio = Format(FechaInicio, "yyyy/MM/dd HH:mm:ss")

        Dim FechaFin As Date = Mid(FechaPlay, 9, 2) & "/" & Mid(FechaPlay, 6, 2) & "/" & Mid(FechaPlay, 1, 4) & " " & Mid(FechaPlay, 12, 2) & ":" & Mid(FechaPlay, 15, 2) & ":" & Mid(FechaPlay, 18, 2)
        FechaFin = DateAdd("s", AllaDor2.Segundos_PostAmbulo_General, FechaFin)

        FechaHoraFin = Format(FechaFin, "yyyy:MM:dd HH:mm:ss")

        ' Only the start is sent to the control; the end is enforced solely by Timer1_Tick.
        AxMedia1.Play(Camara, FechaHoraInicio, PB_ACTION_PLAY)

        Exit Sub

Salir:
        ' Any failure above stops the timer and shows the error text in place of the frame time.
        Timer1.Enabled = False
        lblVideo2.Text = Err.Description

    End Sub

    Private Sub AxMedia1_OnError(ByVal sender As System.Object, ByVal e As AxDrareRix._IipropsapiCtrlEvents_OnErrorEvent)

    End Sub

End Class
