''' <summary>
''' Shows one camera of a recorder in a form, either live or as playback of a time window, driven by
''' the shared value Instruccion_General. Load reads the recorder's address, ports and credentials
''' from the FVidWriter table by recorder number, sets them on the AxMedia1 control and starts live
''' view, or calls Visualizar_Video to compute and play the window. Timer1 then ticks to refresh the
''' time label; in playback it reads each frame's time and stops or closes once the frame passes
''' FechaHoraFin. Sw_Inicio marks the first playback tick, and FormClosing releases the control.
''' </summary>
Public Class CtrlVidPan
    Dim IP, Puerto, Puertohttp, Usuario, Pw As String   ' Device Information
    Dim Grabador, Camara As Integer
    Dim UID As String                                   ' Camera ID 
    Dim Sw_Inicio As Boolean                            ' Controlar al iniciar el video
    ''' <summary>
    ''' FechaHoraInicio is kept as "yyyy/MM/dd HH:mm:ss" and FechaHoraFin as "yyyy:MM:dd:HH:mm:ss";
    ''' both put each field at the same character positions, so the same Mid offsets read either
    ''' one.
    ''' </summary>
    Dim FechaHoraInicio, FechaHoraFin As String
    Dim SwProceso As String
    Dim GMT As Double                                   ' Zona horaria
    Dim Sw_Verano As Boolean
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Any error in a tick, such as a frame time CDate cannot parse, jumps to Error_Video,
        ' which stops the timer, shows a message and closes the form.
        On Error GoTo Error_video
        If Instruccion_General = "CAMARA VIVO" Then
            lblVideo2.Text = Format(Now, "dd/MM/yy HH:mm:ss")
        End If

        ' Another part of the program can end live view by setting this instruction; the next tick
        ' then closes the form.
        If Instruccion_General = "PARAR CAMARA VIVO" Then
            Timer1.Enabled = False
            Me.Close()
        End If

        If Instruccion_General = "CAMARA PLAY" Then
            Dim F1, F2, F3 As Double
            Dim Fecha_Hora_Ver As DateTime
            Dim Time_Frame = AxMedia1.GetFrameTime()                ' Time_Frame = "2014/09/10 19:12:30"
            ' The first 19 characters of the frame time hold the date and time; anything after
            ' them is dropped before parsing.
            Fecha_Hora_Ver = CDate(Mid(Time_Frame, 1, 19))
            lblVideo2.Text = Format(Fecha_Hora_Ver, "dd/MM/yyyy HH:mm:ss")

            Dim Fecha1 = Mid(Time_Frame, 1, 19)
            Time_Frame = Mid(FechaHoraFin, 9, 2) & "/" & Mid(FechaHoraFin, 6, 2) & "/" & Mid(FechaHoraFin, 1, 4) & " " & Mid(FechaHoraFin, 12, 2) & ":" & Mid(FechaHoraFin, 15, 2) & ":" & Mid(FechaHoraFin, 18, 2)

            ' Each time is packed into a sortable number so the three can be compared as numbers;
            ' for example "2014/09/10 19:12:30" becomes 20140910191230.
            F1 = Valor(Mid(Fecha1, 1, 4) & Mid(Fecha1, 6, 2) & Mid(Fecha1, 9, 2) & Mid(Fecha1, 12, 2) & Mid(Fecha1, 15, 2) & Mid(Fecha1, 18, 2))
            F2 = Valor(Mid(FechaHoraFin, 1, 4) & Mid(FechaHoraFin, 6, 2) & Mid(FechaHoraFin, 9, 2) & Mid(FechaHoraFin, 12, 2) & Mid(FechaHoraFin, 15, 2) & Mid(FechaHoraFin, 18, 2))
            F3 = Valor(Mid(FechaHoraInicio, 1, 4) & Mid(FechaHoraInicio, 6, 2) & Mid(FechaHoraInicio, 9, 2) & Mid(FechaHoraInicio, 12, 2) & Mid(FechaHoraInicio, 15, 2) & Mid(FechaHoraInicio, 18, 2))

            ' Sw_Inicio is true only on the first playback tick after Load. If the first frame
            ' read is already past the end, the form shows a message and closes instead of
            ' playing.
            If Sw_Inicio = True Then
                If F1 > F2 Then
                    Timer1.Enabled = False
                    AxMedia1.Visible = False
                    MsgBox(Mensaje("Ctrlvid", 1), MsgBoxStyle.Information, Me.Name)

                    Me.Close()
                End If
            End If

            ' On any later tick, reaching a frame past the end stops playback through
            ' btnStop_Click, which also disables the timer so this check does not keep running.
            If F1 > F2 Then
                btnStop_Click(sender, e)
            End If
            Sw_Inicio = False
            AxMedia1.Visible = True
        End If
        Exit Sub

Error_Video:
        Timer1.Enabled = False
        MsgBox(Mensaje("CtrlVid", 1), MsgBoxStyle.Information, Me.Name)

        Me.Close()
    End Sub


    Private Sub CtrlVidPan_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Errors are ignored so that a failing call on the control does not stop the form from
        ' closing.
        On Error Resume Next
        AxMedia1.Close()
        AxMedia1 = Nothing
        Timer1.Enabled = False
    End Sub
    Private Sub CtrlVidPan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo FinLoad
        '-----------------------------------------------------------------------
        Dim strCnx As String
        Dim MibdVido As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim MydataVgrabado As New OleDb.OleDbDataAdapter
        Dim MyDataSetVid As New DataSet
        '-----------------------------------------------------------------------
        Me.Top = (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) \ 2
        Me.Left = (Screen.PrimaryScreen.WorkingArea.Width - Me.Width) \ 2
        '-----------------------------------------------------------------------
        lblVideo.Text = ""
        lblVideo2.Text = ""
        FechaHoraInicio = ""
        FechaHoraFin = ""
        ' In playback, Sw_Inicio is set before Visualizar_Video so the first timer tick can check
        ' the requested window.
        If Instruccion_General = "CAMARA PLAY" Then
            Timer1.Enabled = True
            lblVideo.Text = Mensaje("Ctrl010", 20) & ": " & Camara_General

            '----------------------------------------------------------------------------------------------------
            Sw_Inicio = True
            Visualizar_Video(Fecha_Video_General)
            '----------------------------------------------------------------------------------------------------
        End If

        If Instruccion_General = "CAMARA VIVO" Then
            Timer1.Enabled = True

            MibdVido.Open()
            ' Only the first row returned for this recorder number is used; if there is none, the
            ' fields stay empty.
            strCnx = "Select * from FVidWriter Where xNb = " & Grabador_General
            MydataVgrabado = New OleDb.OleDbDataAdapter(strCnx, MibdVido)
            MyDataSetVid.Clear()
            MydataVgrabado.SelectCommand.CommandText = strCnx
            MydataVgrabado.Fill(MyDataSetVid)
            '-----------------------------------------------------------------------
            IP = "" : Puerto = "" : Puertohttp = "" : Usuario = "" : Pw = ""

            If MyDataSetVid.Tables(0).Rows.Count <> 0 Then

                IP = Trim(Validar(MyDataSetVid.Tables(0).Rows(0).Item("xIP")))
                Puerto = Trim(Validar(MyDataSetVid.Tables(0).Rows(0).Item("xPort")))
                Usuario = Trim(Validar(MyDataSetVid.Tables(0).Rows(0).Item("xUser")))
                Pw = Trim(Validar(MyDataSetVid.Tables(0).Rows(0).Item("xPassWord")))
                Puertohttp = Trim(Validar(MyDataSetVid.Tables(0).Rows(0).Item("xPortHttp")))
            End If
            MibdVido.Close()
            AxMedia1.IPAddr = IP
            ' With no recorder row, Puertohttp is empty and CInt raises an error, which sends
            ' control to FinLoad before the control is opened.
            AxMedia1.HttpPort = CInt(Puertohttp)
            AxMedia1.UserName = Usuario
            AxMedia1.Password = Pw
            AxMedia1.DeviceType = 1
            AxMedia1.Open()
            AxMedia1.Connect(AxMedia1.UID)
            AxMedia1.PlayLive(Camara_General, 2)

            lblVideo.Text = Mensaje("Ctrl069", 1) & " " & Grabador_General & " / " & Camara_General
            Me.Text = lblVideo.Text

            lblVideo2.Text = Format(Now, "dd/MM/yy HH:mm:ss")
        End If
        Exit Sub

' FinLoad closes the connection and shows a message, but leaves the form open.
FinLoad:
        MibdVido.Close()
        MsgBox(Mensaje("Ctrl068", 1), MsgBoxStyle.Information, Me.Name)

    End Sub
    ''' <summary>
    ''' FechaPlay is expected in "yyyy/MM/dd HH:mm:ss" form; the method looks up the recorder,
    ''' connects the control and starts playback of a window around that moment.
    ''' </summary>
    Private Sub Visualizar_Video(ByVal FechaPlay As String)
        '-----------------------------------------------------------------------
        Dim strCnx As String
        Dim MibdVido As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim MydataVgrabado As New OleDb.OleDbDataAdapter
        Dim MyDataSetVid As New DataSet
        '-----------------------------------------------------------------------
        Dim FechaDate As DateTime
        Dim j As Integer, FechaInicial As Date
        '----------------------------------------------------------------------------------------------------
        On Error GoTo FinView_Video
        '-----------------------------------------------------------------------
        SwProceso = "01"
        j = 0
        Grabador = Grabador_General
        Camara = Camara_General
        FechaHoraInicio = ""
        FechaHoraFin = ""

        '-----------------------------------------------------------------------
        SwProceso = "04"
        MibdVido.Open()
        strCnx = "Select * from FVidWriter Where xNb = " & Grabador
        MydataVgrabado = New OleDb.OleDbDataAdapter(strCnx, MibdVido)
        MyDataSetVid.Clear()
        MydataVgrabado.SelectCommand.CommandText = strCnx
        MydataVgrabado.Fill(MyDataSetVid)
        MibdVido.Close()
        IP = "" : Puerto = "" : Usuario = "" : Pw = "" : Puertohttp = ""
        SwProceso = "05"
        ' If the recorder number has no row, the form shows a message and closes before any
        ' connection is attempted.
        If MyDataSetVid.Tables(0).Rows.Count = 0 Then
            MsgBox(Mensaje("Ctrlvid", 1), MsgBoxStyle.Information, Me.Name)

            Me.Close()
            Exit Sub
        End If
        If MyDataSetVid.Tables(0).Rows.Count <> 0 Then
            SwProceso = "06"
            IP = Trim(Validar(MyDataSetVid.Tables(0).Rows(0).Item("xIP")))
            Puerto = Trim(Validar(MyDataSetVid.Tables(0).Rows(0).Item("xPort")))
            Usuario = Trim(Validar(MyDataSetVid.Tables(0).Rows(0).Item("xUser")))
            Pw = Trim(Validar(MyDataSetVid.Tables(0).Rows(0).Item("xPassWord")))
            Puertohttp = Trim(Validar(MyDataSetVid.Tables(0).Rows(0).Item("xPortHttp")))
        End If
        AxMedia1.IPAddr = IP
        AxMedia1.HttpPort = CInt(Puertohttp)
        AxMedia1.UserName = Usuario
        AxMedia1.Password = Pw
        AxMedia1.DeviceType = 1
        AxMedia1.Open()
        AxMedia1.Connect(AxMedia1.UID)
        '--------------------------------------------------------------------------[ Fecha Inicial
        Dim Time_Frame = AxMedia1.GetFrameTime()            ' Time_Frame = "2014/09/10 19:12:30"
        '----------------------------------------------------------------------------------------------
        SwProceso = "13.1"
        ' The year, month, day and time fields of FechaPlay are rearranged into day/month/year
        ' order before CDate parses them.
        FechaDate = CDate(Mid(FechaPlay, 9, 2) & "/" & Mid(FechaPlay, 6, 2) & "/" & Mid(FechaPlay, 1, 4) & " " & Mid(FechaPlay, 12, 2) & ":" & Mid(FechaPlay, 15, 2) & ":" & Mid(FechaPlay, 18, 2))
        '----------------------------------------------------------------------------------------------
        FechaDate = DateAdd("s", -1 * Segundos_Preambulo_General - 1, FechaDate)

        FechaHoraInicio = Format(FechaDate, "yyyy/MM/dd HH:mm:ss")
        '-------------------------------------------------------------------------- Hora Final del video
        FechaDate = CDate(Mid(FechaPlay, 9, 2) & "/" & Mid(FechaPlay, 6, 2) & "/" & Mid(FechaPlay, 1, 4) & " " & Mid(FechaPlay, 12, 2) & ":" & Mid(FechaPlay, 15, 2) & ":" & Mid(FechaPlay, 18, 2))
        '----------------------------------------------------------------------------------------------

        FechaDate = DateAdd("s", Segundos_PostAmbulo_General, FechaDate)

        FechaInicial = FechaDate
        FechaHoraFin = Format(FechaInicial, "yyyy:MM:dd:HH:mm:ss")
        '----------------------------------------------------------------------------------------------
        AxMedia1.Play(Camara, FechaHoraInicio, j)
        '----------------------------------------------------------------------------------------------

        lblVideo.Text = Mensaje("Ctrl069", 1) & " " & Grabador_General & " / " & Camara_General
        Me.Text = lblVideo.Text

        Exit Sub

' On any error the connection is closed and nothing is shown; the form stays open, and the timer
' started in Load keeps ticking.
FinView_Video:
        MibdVido.Close()
    End Sub
    ''' <summary>
    ''' This has no Handles clause and is called from Timer1_Tick when playback passes the end of
    ''' the window.
    ''' </summary>
    Private Sub btnStop_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        AxMedia1.Close()
        AxMedia1.ClearImage()
        Timer1.Enabled = False
    End Sub
End Class
