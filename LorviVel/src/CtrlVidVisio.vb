Imports System.Data.OleDb
Public Class CtrlVidVisio
    Dim IP, Puerto, Puertohttp, Usuario, Pw As String
    Dim Grabador, Camara As Integer
    Dim UID As String
    Dim Sw_Inicio As Boolean
    Dim FechaHoraInicio, FechaHoraFin As String
    Dim SwProceso As String
    Dim GMT As Double
    Dim Sw_Verano As Boolean
    Dim TimeStamp_Desfase As Double

    ''' <summary>
    ''' Each tick acts on the shared Instruccion_General: in live mode it shows the PC clock, on the
    ''' stop instruction it closes the form, and in playback it shows the recorder's playback
    ''' position shifted back onto the PC clock. Any error raised before the playback branch stops
    ''' the timer, shows a message and closes the form.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error GoTo Err_Tick
        If Instruccion_General = "CAMARA VIVO" Then
            lblVideo2.Text = Format(Now, "dd/MM/yy HH:mm:ss")
        End If
        If Instruccion_General = "PARAR CAMARA VIVO" Then
            Timer1.Enabled = False
            Me.Close()
        End If
        If Instruccion_General = "CAMARA PLAY" Then
            ' From here on, errors in the playback branch are ignored rather than closing the
            ' form. A failed conversion simply leaves the label as it was for this tick.
            On Error Resume Next
            Dim A As String
            Dim Fecha As Date
            ' Subtracting the offset computed in Visualizar_Video turns recorder time into PC
            ' time. If the recorder runs 60 seconds ahead, a playback stamp of 12:01:00 on the
            ' recorder shows as 12:00:00.
            A = Format(Convertir_TimeStamp_Date(Me.AxDVRControlX1.GetPlaybackTime - TimeStamp_Desfase), "dd/MM/yyyy HH:mm:ss")
            ' The text is turned back into a Date through implicit conversion, so this relies on
            ' the current culture reading dd/MM/yyyy.
            Fecha = A
            lblVideo2.Text = Format(Fecha, "dd/MM/yyyy HH:mm:ss")
        End If
        Exit Sub
Err_Tick:
        Timer1.Enabled = False
        MsgBox(Mensaje("CtrlVid", 1), MsgBoxStyle.Information, Me.Name)
        Me.Close()
    End Sub
    Private Sub CtrlVidVisio_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Errors are ignored so the form can close even if the control or timer is already gone.
        On Error Resume Next
        AxDVRControlX1 = Nothing
        Timer1.Enabled = False
    End Sub
    Private Sub CtrlVidVisio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Guarda As String
        Dim ConexionD As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim DTFuncionario As New OleDb.OleDbDataAdapter
        Dim Ds As New DataSet
        ' Integer division centres the form within the primary screen's working area, which
        ' excludes the taskbar.
        Me.Top = (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) \ 2
        Me.Left = (Screen.PrimaryScreen.WorkingArea.Width - Me.Width) \ 2
        lblVideo.Text = ""
        lblVideo2.Text = ""
        FechaHoraInicio = ""
        FechaHoraFin = ""
        '---------
        Me.Show()
        DoEvents()
        If Instruccion_General = "CAMARA PLAY" Then
            Timer1.Enabled = True
            lblVideo.Text = Mensaje("Ctrl010", 20) & ": " & Camara_General
            Sw_Inicio = True
            ' Playback setup loads the recorder, computes the clock offset and starts playback
            ' itself. The timer then keeps the label in step.
            Visualizar_Video(Fecha_Video_General)
            Exit Sub
        End If
        If Instruccion_General = "CAMARA VIVO" Then
            Timer1.Enabled = True
            '------Cargar camara
            ConexionD.Open()
            Guarda = "Select * from FVidWriter Where xNb = ?"
            DTFuncionario = New OleDb.OleDbDataAdapter(Guarda, ConexionD)
            ' The recorder number is passed as a positional parameter, not concatenated into the
            ' SQL text.
            DTFuncionario.SelectCommand.Parameters.AddWithValue("@xNb", Grabador_General)
            Ds.Clear()
            DTFuncionario.SelectCommand.CommandText = Guarda
            DTFuncionario.Fill(Ds)
            IP = ""
            Puerto = ""
            Puertohttp = ""
            Usuario = ""
            Pw = ""
            ' If no row matches, the settings stay blank and are still passed to SetupDevice.
            ' Unlike playback, live mode does not stop here.
            If Ds.Tables(0).Rows.Count <> 0 Then
                IP = Trim(Validar(Ds.Tables(0).Rows(0).Item("xIP")))
                Puerto = Trim(Validar(Ds.Tables(0).Rows(0).Item("xPort")))
                Usuario = Trim(Validar(Ds.Tables(0).Rows(0).Item("xUser")))
                Pw = Trim(Validar(Ds.Tables(0).Rows(0).Item("xPassWord")))
                Puertohttp = Trim(Validar(Ds.Tables(0).Rows(0).Item("xPortHttp")))
            End If
            ConexionD.Close()
            '' Hacemos llamadas a la camara
            Me.AxDVRControlX1.SetupDevice(IP, Puerto, Usuario, Pw, Camara_General, 0, "")
            Me.AxDVRControlX1.StartLivePlay()
            lblVideo.Text = Mensaje("Ctrl069", 1) & " " & Grabador_General & " / " & Camara_General
            Me.Text = lblVideo.Text
            lblVideo2.Text = Format(Now, "dd/MM/yy HH:mm:ss")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' FechaPlay is expected as yyyy-MM-dd HH:mm:ss and fixes the moment around which a window of
    ''' recorded video is played. The window runs from the preamble before that moment to the
    ''' postamble after it.
    ''' </summary>
    Private Sub Visualizar_Video(ByVal FechaPlay As String)
        Dim ConsultaFvid, Temp As String
        Dim ConexionD As New OleDb.OleDbConnection(CONEXIONMDB)
        Dim DTFuncionario As New OleDb.OleDbDataAdapter
        Dim TimeStamp_Inicio, TimeStamp_Fin As Double
        Dim Hora0, Hora1 As Date
        Dim Ds As New DataSet

        On Error GoTo Err_Play

        SwProceso = "01"
        Dim Desfase As Integer
        Desfase = 0
        Grabador = Grabador_General
        Camara = Camara_General
        FechaHoraInicio = ""
        FechaHoraFin = ""
        SwProceso = "04"
        '------Cargar camara
        ConexionD.Open()
        ConsultaFvid = "Select * from FVidWriter Where xNb = ?"
        DTFuncionario = New OleDb.OleDbDataAdapter(ConsultaFvid, ConexionD)
        DTFuncionario.SelectCommand.Parameters.AddWithValue("@xNb", Grabador)
        Ds.Clear()
        DTFuncionario.SelectCommand.CommandText = ConsultaFvid
        DTFuncionario.Fill(Ds)
        ConexionD.Close()
        IP = ""
        Puerto = ""
        Usuario = ""
        Pw = ""
        Puertohttp = ""
        SwProceso = "05"
        ' With no recorder row there is nothing to connect to, so the user is told and the form
        ' closes.
        If Ds.Tables(0).Rows.Count = 0 Then
            MsgBox(Mensaje("Ctrlvid", 1), MsgBoxStyle.Information, Me.Name)
            Me.Close()
            Exit Sub
        End If
        If Ds.Tables(0).Rows.Count <> 0 Then
            SwProceso = "06"
            IP = Trim(Validar(Ds.Tables(0).Rows(0).Item("xIP")))
            Puerto = Trim(Validar(Ds.Tables(0).Rows(0).Item("xPort")))
            Usuario = Trim(Validar(Ds.Tables(0).Rows(0).Item("xUser")))
            Pw = Trim(Validar(Ds.Tables(0).Rows(0).Item("xPassWord")))
            Puertohttp = Trim(Validar(Ds.Tables(0).Rows(0).Item("xPortHttp")))
        End If
        ' Hacemos llamadas a la camara
        Me.AxDVRControlX1.SetupDevice(IP, Puerto, Usuario, Pw, Camara_General, 0, "")
        '---------------------------------------
        '** Obtengo el DeskFase del GRABADOR ***
        TimeStamp_Desfase = 0
        Dim TimeStampGrabador, TimeStampPC As Double
        ' The offset is the recorder clock minus the PC clock, in the units used by
        ' Convertir_Date_TimeStamp. A recorder 60 seconds ahead gives an offset of +60 seconds'
        ' worth.
        TimeStampGrabador = AxDVRControlX1.GetDeviceTime
        TimeStampPC = Convertir_Date_TimeStamp(Now)
        TimeStamp_Desfase = TimeStampGrabador - TimeStampPC
        '-------------------------------------
        Temp = Format(Convertir_TimeStamp_Date(Me.AxDVRControlX1.GetPlaybackTime), "dd/MM/yy HH:mm:ss")
        SwProceso = "13.1"
        ' Fields are cut by position: year at 1–4, month at 6–7, day at 9–10, hour at 12–13,
        ' minute at 15–16, second at 18–19. Separator characters are ignored. They are reassembled
        ' as dd/MM/yyyy for CDate, so parsing depends on the current culture.
        Hora0 = CDate(Mid$(FechaPlay, 9, 2) & "/" & Mid$(FechaPlay, 6, 2) & "/" & Mid$(FechaPlay, 1, 4) & " " & Mid$(FechaPlay, 12, 2) & ":" & Mid$(FechaPlay, 15, 2) & ":" & Mid$(FechaPlay, 18, 2))
        ' The start goes back the preamble plus one extra second. With a preamble of 10 at
        ' 12:00:30, the start is 12:00:19.
        Hora0 = DateAdd("s", -1.0# * Segundos_Preambulo_General - 1, Hora0)
        FechaHoraInicio = Format(Hora0, "dd/MM/yyyy HH:mm:ss")
        Hora1 = CDate(Mid$(FechaPlay, 9, 2) & "/" & Mid$(FechaPlay, 6, 2) & "/" & Mid$(FechaPlay, 1, 4) & " " & Mid$(FechaPlay, 12, 2) & ":" & Mid$(FechaPlay, 15, 2) & ":" & Mid$(FechaPlay, 18, 2))
        ' With a postamble of 5 at 12:00:30, the end is 12:00:35.
        Hora1 = DateAdd("s", Segundos_PostAmbulo_General, Hora1)
        FechaHoraFin = Format(Hora1, "dd/MM/yyyy HH:mm:ss")
        '-------------------------------------------
        ' CALCULO EL TimeStamp DEL INICIO Y DEl FIN
        '-------------------------------------------
        TimeStamp_Inicio = Convertir_Date_TimeStamp(CDate(FechaHoraInicio)) + TimeStamp_Desfase
        TimeStamp_Fin = Convertir_Date_TimeStamp(CDate(FechaHoraFin)) + TimeStamp_Desfase
        Me.AxDVRControlX1.PlaybackByTime(TimeStamp_Inicio, TimeStamp_Fin)
        lblVideo.Text = Mensaje("Ctrl069", 1) & " " & Grabador_General & " / " & Camara_General
        Me.Text = lblVideo.Text
        Exit Sub
' Any error ends playback setup with a message, and the form closes.
Err_Play:
        ' The connection is closed here too, because an error may occur while it is still open.
        ConexionD.Close()
        Timer1.Enabled = False
        MsgBox(Mensaje("CtrlVid", 1), MsgBoxStyle.Information, Me.Name)
        Me.Close()
    End Sub

End Class
