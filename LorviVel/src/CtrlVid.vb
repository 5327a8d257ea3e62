Imports System.IO
Imports System.Net
Imports System.Text

Public Class CtrlVid
  Dim IP As String
  Dim Puerto As String
  Dim Puertohttp As String
  Dim Usuario As String
  Dim Pw As String
  Dim Grabador As Integer
  Dim Camara As Integer
  Dim UID As String
  Dim Sw_Inicio As Boolean
  Dim FechaHoraInicio As String
  Dim FechaHoraFin As String
  Dim SwProceso As String
  Dim GMT As Double
  Dim Sw_Verano As Boolean

  Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
    'Aqui tenemos un reloj que está usándose para averiguar si se han producido eventos en la recepción de mensajes del servidor.

    On Error GoTo Salir

    ' Timer1 ticks once a second (Interval 1000), so the live clock label is refreshed at that
    ' rate.
    If Instruccion_General = "CAMARA VIVO" Then
      lblVideo2.Text = Format(Now, "dd/MM/yy HH:mm:ss")
    End If

    ' Another part of the program sets this instruction to close the live view from outside the
    ' form.
    If Instruccion_General = "PARAR CAMARA VIVO" Then
      Timer1.Enabled = False
      Me.Close()
    End If

    If Instruccion_General = "CAMARA PLAY" Then
      If AxMedia1.Timestamp = 0 Then
        lblVideo2.Text = ""
      Else
        'Visualizar la fecha/hora en el video en tiempo real GMT + GMT local + GMT de verano
        If Sw_Verano = True Then
          ' Recorder timestamps are shown shifted by the zone's hours and minutes, plus one hour
          ' when summer time is on. This is the reverse of the shift applied to the start time in
          ' Visualizar_Video.
          lblVideo2.Text = Format(DateAdd("n", Tabla_Minutos_GMT(GMT), DateAdd("h", Tabla_Horas_GMT(GMT) + 1, Convertir_TimeStamp_Date(AxMedia1.Timestamp))), "dd/MM/yyyy HH:mm:ss")
        Else
          lblVideo2.Text = Format(DateAdd("n", Tabla_Minutos_GMT(GMT), DateAdd("h", Tabla_Horas_GMT(GMT), Convertir_TimeStamp_Date(AxMedia1.Timestamp))), "dd/MM/yyyy HH:mm:ss")
        End If

        ' FechaReal stays unshifted, so it is on the same clock as FechaHoraFin, which was built
        ' from the recorder-time start.
        Dim FechaReal As String = Format(Convertir_TimeStamp_Date(AxMedia1.Timestamp), "dd/MM/yyyy HH:mm:ss")
        Dim FechaHoraString As String = Mid(FechaHoraFin, 9, 2) & "/" & Mid(FechaHoraFin, 6, 2) & "/" & Mid(FechaHoraFin, 1, 4) & " " & Mid(FechaHoraFin, 12, 2) & ":" & Mid(FechaHoraFin, 15, 2) & ":" & Mid(FechaHoraFin, 18, 2)
        ' Both dates become yyyyMMddHHmmss digits, so comparing the numbers matches comparing the
        ' times.
        Dim cuandoin As Double = Valor(Mid(FechaReal, 7, 4) & Mid(FechaReal, 4, 2) & Mid(FechaReal, 1, 2) & Mid(FechaReal, 12, 2) & Mid(FechaReal, 15, 2) & Mid(FechaReal, 18, 2))
        Dim FechaHoraFinN As Double = Valor(Mid(FechaHoraFin, 1, 4) & Mid(FechaHoraFin, 6, 2) & Mid(FechaHoraFin, 9, 2) & Mid(FechaHoraFin, 12, 2) & Mid(FechaHoraFin, 15, 2) & Mid(FechaHoraFin, 18, 2))
        Dim FechaHoraInicioN As Double = Valor(Mid(FechaHoraInicio, 1, 4) & Mid(FechaHoraInicio, 6, 2) & Mid(FechaHoraInicio, 9, 2) & Mid(FechaHoraInicio, 12, 2) & Mid(FechaHoraInicio, 15, 2) & Mid(FechaHoraInicio, 18, 2))
        ' Sw_Inicio is true only until the first tick with a nonzero timestamp. If the first frame
        ' is already past the end, the window closes with a message instead of just stopping.
        If Sw_Inicio = True Then
          If cuandoin > FechaHoraFinN Then
            Timer1.Enabled = False
            AxMedia1.Visible = False
            MsgBox(Mensaje(Me.Name, 1), MsgBoxStyle.Information, Me.Name)
            Me.Close()
          End If
        End If
        ' On later ticks, reaching the end only stops playback and the timer, and leaves the
        ' window open.
        If cuandoin > FechaHoraFinN Then
          btnStop_Click(sender, e)
        End If
        Sw_Inicio = False
        ' The player was hidden in Load so nothing shows until a real timestamp arrives.
        AxMedia1.Visible = True
      End If
    End If
    Exit Sub

Salir:
    ' Any error during a tick, including use of a destroyed AxMedia1, stops the timer and closes
    ' the window.
    Timer1.Enabled = False
    MsgBox(Mensaje(Me.Name, 1), MsgBoxStyle.Information, Me.Name)
    Me.Close()
  End Sub

  Private Sub CtrlVid_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    'Que haga en el momento de salir
    On Error Resume Next
    AxMedia1.DestroyMethod()
    AxMedia1 = Nothing
    Timer1.Enabled = False
  End Sub

  Private Sub CtrlVid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Dim sSQL As String
    Dim cn As New OleDb.OleDbConnection(CONEXIONMDB)
    Dim da As New OleDb.OleDbDataAdapter
    Dim ds As New DataSet

    ' This centres the form on the primary screen's working area, whatever StartPosition says.
    Me.Top = (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) \ 2
    Me.Left = (Screen.PrimaryScreen.WorkingArea.Width - Me.Width) \ 2
    lblVideo.Text = ""
    lblVideo2.Text = ""
    FechaHoraInicio = ""
    FechaHoraFin = ""
    If Instruccion_General = "CAMARA PLAY" Then
      ' The timer starts before Visualizar_Video so the end-of-window check runs as soon as frames
      ' arrive.
      Timer1.Enabled = True
      AxMedia1.Visible = False
      lblVideo.Text = Mensaje("Ctrl010", 20) & ": " & Camara_General
      Sw_Inicio = True
      Visualizar_Video(Fecha_Video_General)
    Else
      If Instruccion_General = "CAMARA VIVO" Then
        Timer1.Enabled = True

        Dim Valret As Integer

        'Abrir la tabla que indica los datos para realizar la comunicación con el DVR
        cn.Open()
        sSQL = "Select * from FVidWriter Where xNb = " & Grabador_General
        da = New OleDb.OleDbDataAdapter(sSQL, cn)
        ds.Clear()
        da.SelectCommand.CommandText = sSQL
        da.Fill(ds)
        IP = ""
        Puerto = ""
        Puertohttp = ""
        Usuario = ""
        Pw = ""
        ' With no row for the recorder, empty strings are passed to PlayStartMethod.
        If ds.Tables(0).Rows.Count <> 0 Then
          IP = Trim(Validar(ds.Tables(0).Rows(0).Item("xIP")))
          Puerto = Trim(Validar(ds.Tables(0).Rows(0).Item("xPort")))
          Usuario = Trim(Validar(ds.Tables(0).Rows(0).Item("xUser")))
          Pw = Trim(Validar(ds.Tables(0).Rows(0).Item("xPassWord")))
          Puertohttp = Trim(Validar(ds.Tables(0).Rows(0).Item("xPortHttp")))
        End If
        cn.Close()
        Valret = AxMedia1.PlayStartMethod(IP, Puerto, Usuario, Pw, 1)
        Valret = AxMedia1.PlayControlMethod(1, Camara_General, 1)
        lblVideo.Text = Mensaje("Ctrl069", 1) & " " & Grabador_General & " / " & Camara_General
        Me.Text = lblVideo.Text
        lblVideo2.Text = Format(Now, "dd/MM/yy HH:mm:ss")
      End If
    End If

  End Sub

  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    'Snapshot
    'Esto es para conseguir capturas del video
    Dim Encoder As ASCIIEncoding = New ASCIIEncoding()
    Dim msData As New MemoryStream(100000)
    Dim msimagen As New MemoryStream(1000000)
    Dim BeforeToken As Byte() = Encoder.GetBytes("admin:PASSWORD")
    Dim URL As String = "http://192.168.0.240:80/snapshot.cgi?camera=1&sizelev=2&username=admin&password=PASSWORD&ret=ok"
    Dim myUri As New Uri(URL)
    Wb.Url = myUri
    Dim sw As New StreamWriter("D:\1A.jpg")
    Dim sr As New StreamReader(Wb.DocumentStream)
  End Sub

  Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

    'Request for the image to use as Source of the Picture Box
    Dim URL As String = "http://192.168.0.240:80/snapshot.cgi?camera=1&sizelev=2&username=admin&password=PASSWORD&ret=ok"

    'Create a HTTP Request for the Image, then Store it in the Response
    Dim Request As System.Net.WebRequest = System.Net.WebRequest.Create(URL)
    Dim Response As System.Net.HttpWebResponse = Request.GetResponse()

    'Create a Stream to read the reponse from the image
    Dim ReadStream As System.IO.Stream = Response.GetResponseStream()

    'Create a byte array, to store the length in bytes and read the data
    Dim ImageLength As Integer = Response.ContentLength
    Dim ByteArray(ImageLength) As Byte

    'Look through the request, and add reach byte to the array
    For X As Integer = 0 To ImageLength - 1
      'Store the next byte
      ByteArray(X) = ReadStream.ReadByte
      Application.DoEvents()
    Next X

    'Now create a file stream to write the data to a file
    Using FStream As IO.Stream = IO.File.Create("D:\AG.jpg")
      FStream.Write(ByteArray, 0, ByteArray.Length)
    End Using
  End Sub

  Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
    'Esto es para conseguir capturas del video
    AxMedia1.SnapshotMethod("", "1A.jpg")
    AxMedia1.SnapshotMethod("", "LorviVel+netfoto2.jpg")
  End Sub

  Private Sub Visualizar_Video(ByVal FechaPlay As String)
    Dim TokenBytes As Byte()
    Dim Valret As Integer
    Dim Count As Integer
    Dim sSQL As String
    Dim cn As New OleDb.OleDbConnection(CONEXIONMDB)
    Dim da As New OleDb.OleDbDataAdapter
    Dim ds As New DataSet
    Dim FechaConvertir As Date
    Dim FechaConvertir_Start As Date

    On Error GoTo EnProceso
    ' SwProceso records the last step reached. It appears in the failure message title.
    SwProceso = "01"
    Count = 0
    Grabador = Grabador_General
    Camara = Camara_General
    SwProceso = "04"
    'Abrir la tabla que indica los datos para realizar la comunicación con el DVR
    cn.Open()
    sSQL = "Select * from FVidWriter Where xNb = " & Grabador
    da = New OleDb.OleDbDataAdapter(sSQL, cn)
    ds.Clear()
    da.SelectCommand.CommandText = sSQL
    da.Fill(ds)
    IP = ""
    Puerto = ""
    Usuario = ""
    Pw = ""
    Puertohttp = ""
    SwProceso = "05"
    If ds.Tables(0).Rows.Count = 0 Then
      cn.Close()
      MsgBox(Mensaje(Me.Name, 1), MsgBoxStyle.Information, Me.Name)
      Me.Close()
      Exit Sub
    Else
      If ds.Tables(0).Rows.Count <> 0 Then
        SwProceso = "06"
        IP = Trim(Validar(ds.Tables(0).Rows(0).Item("xIP")))
        Puerto = Trim(Validar(ds.Tables(0).Rows(0).Item("xPort")))
        Usuario = Trim(Validar(ds.Tables(0).Rows(0).Item("xUser")))
        Pw = Trim(Validar(ds.Tables(0).Rows(0).Item("xPassWord")))
        Puertohttp = Trim(Validar(ds.Tables(0).Rows(0).Item("xPortHttp")))
      End If
    End If
    SwProceso = "07"
    cn.Close()
    SwProceso = "08"

    ' UID is fetched only once per form instance and reused by the buttons through CInt(UID), so
    ' it must be numeric.
    If UID = "" Then
      SwProceso = "09"
      'Construct a request Uri for our url
      Dim myUri As New Uri("http://" & IP & ":" & Puertohttp & "/system/getuid.cgi")
      'Encode the ID and Password combination in Base64 - "domain\username:password"
      Dim Encoder As ASCIIEncoding = New ASCIIEncoding()
      ' TokenBytes is set only in this branch. The time-zone request below relies on it, so it
      ' depends on UID being empty on this form's single call from Load.
      TokenBytes = Encoder.GetBytes(Usuario & ":" & Pw)
      If myUri.Scheme = Uri.UriSchemeHttp Then
        SwProceso = "10"
        'Create a HttpWebrequest 
        Dim myHtttpWReq As HttpWebRequest = CType(WebRequest.Create(myUri), HttpWebRequest)
        'Add a basic Authorization header with our formatted token as its value
        myHtttpWReq.Headers.Add(HttpRequestHeader.Authorization, "Basic " + Convert.ToBase64String(TokenBytes, 0, TokenBytes.Length))
        'Get the response 
        myHtttpWReq.Method = "POST"
        Dim myHtttpWRes As HttpWebResponse = myHtttpWReq.GetResponse
        'Put the response into a stream
        Dim resStream As New StreamReader(myHtttpWRes.GetResponseStream)
        'Read the entire stream and show it
        Dim web As String = resStream.ReadToEnd()
        myHtttpWRes.Close()
        SwProceso = "11"
        ' The UID is the text after "uid=" up to the next line feed.
        Dim posIN As Integer = web.IndexOf("uid=") + Len("uid=")
        Dim posFIN As Integer = web.Substring(posIN).IndexOf(ControlChars.Lf)
        UID = Mid(web, posIN + 1, posFIN)
        SwProceso = "12"
      End If
    End If

    SwProceso = "13"
    '**********************
    'Averiguar si el servidor está en hora de invierno
    'Convertir el campo de fecha y hora a continuación
    SwProceso = "13.1"
    ' FechaPlay must hold year, month, day, hour, minute and second at fixed positions 1, 6, 9,
    ' 12, 15 and 18. The rebuilt day-first string is turned into a Date using the current culture.
    FechaConvertir_Start = Mid(FechaPlay, 9, 2) & "/" & Mid(FechaPlay, 6, 2) & "/" & Mid(FechaPlay, 1, 4) & " " & Mid(FechaPlay, 12, 2) & ":" & Mid(FechaPlay, 15, 2) & ":" & Mid(FechaPlay, 18, 2)
    ' Playback starts the preamble plus one second before the event, so with a 10 s preamble it
    ' starts 11 s earlier.
    FechaConvertir_Start = DateAdd("s", -1 * Segundos_Preambulo_General - 1, FechaConvertir_Start)
    ' If the parameter reply has no ":", this unshifted start is kept.
    FechaHoraInicio = Format(FechaConvertir_Start, "yyyy:MM:dd:HH:mm:ss")
    Sw_Verano = False
    GMT = 0
    Dim Horas As Double = 0
    Dim Minutos As Double = 0
    Dim myUri_GMT As New Uri("http://" & IP & ":" & Puertohttp & "/param.cgi?action=get&group=svr.system")
    If myUri_GMT.Scheme = Uri.UriSchemeHttp Then
      'Create a HttpWebrequest 
      Dim myHtttpWReq As HttpWebRequest = CType(WebRequest.Create(myUri_GMT), HttpWebRequest)
      'Add a basic Authorization header with our formatted token as its value
      myHtttpWReq.Headers.Add(HttpRequestHeader.Authorization, "Basic " + Convert.ToBase64String(TokenBytes, 0, TokenBytes.Length))
      'Get the response 
      myHtttpWReq.Method = "POST"
      Dim myHtttpWRes As HttpWebResponse = myHtttpWReq.GetResponse
      'Put the response into a stream
      Dim resStream As New StreamReader(myHtttpWRes.GetResponseStream)
      'Read the entire stream and show it
      Dim web As String = resStream.ReadToEnd()
      Dim texto As String = web
      If InStr(texto, ":") > 0 Then
        texto = Trim(Mid(texto, 17, Len(texto)))
        If InStr(texto, "svr.system.summertime") <> 0 Then
          ' +22 skips the 21-character key and one separator to reach the single summer-time
          ' digit.
          If Valor(Mid(texto, InStr(texto, "svr.system.summertime") + 22, 1)) = 1 Then
            Sw_Verano = True
          End If
        End If
        If InStr(texto, "svr.system.timezone") <> 0 Then
          ' +20 skips the 19-character key and one separator. Two characters are read as the zone
          ' code.
          GMT = Valor(Mid(texto, InStr(texto, "svr.system.timezone") + 20, 2))
        End If
        Horas = Tabla_Horas_GMT(GMT)
        Minutos = Tabla_Minutos_GMT(GMT)
        FechaConvertir = FechaConvertir_Start
        ' Local time becomes recorder time by subtracting the summer hour, then the zone hours and
        ' minutes. With 1 hour, 0 minutes and summer time, the start moves 2 hours earlier.
        If Sw_Verano = True Then
          FechaConvertir = DateAdd("h", -1, FechaConvertir)
        End If
        FechaConvertir = DateAdd("h", -1 * Horas, FechaConvertir)
        FechaConvertir = DateAdd("n", -1 * Minutos, FechaConvertir)
        FechaHoraInicio = Format(FechaConvertir, "yyyy:MM:dd:HH:mm:ss")
      End If
      myHtttpWRes.Close()
    End If

    ' From here FechaPlay is in yyyy:MM:dd:HH:mm:ss recorder time and is sent unchanged as the
    ' playback timestamp.
    FechaPlay = FechaHoraInicio
    SwProceso = "03"
    'Convertir el campo de fecha y hora a continuación
    FechaConvertir_Start = Mid(FechaPlay, 9, 2) & "/" & Mid(FechaPlay, 6, 2) & "/" & Mid(FechaPlay, 1, 4) & " " & Mid(FechaPlay, 12, 2) & ":" & Mid(FechaPlay, 15, 2) & ":" & Mid(FechaPlay, 18, 2)
    ' The end is start plus preamble plus postamble. With 10 s before and 20 s after, the window
    ' runs from 11 s before the event to 19 s after it, because of the extra second at the start.
    FechaConvertir_Start = DateAdd("s", Segundos_Preambulo_General + Segundos_PostAmbulo_General, FechaConvertir_Start)

    FechaConvertir = FechaConvertir_Start
    FechaHoraFin = Format(FechaConvertir, "yyyy:MM:dd:HH:mm:ss")

    If UID <> "" Then
      SwProceso = "15"
      Valret = AxMedia1.PlayStartMethod(IP, Puerto, Usuario, Pw, UID)
      SwProceso = "16"
      Count = 0
      AxMedia1.PlayControlMethod(2, Camara, CInt(UID))
      ' This waits at most three Esperar(1) calls, or less if ConnectionStatus reaches 48, the
      ' same threshold Espera_Conexion_Camara uses.
      Do While Not (Count >= 3 Or AxMedia1.ConnectionStatus >= 48)
        Esperar(1)
        Count = Count + 1
      Loop
      SwProceso = "17"
      Timer1.Enabled = True
      SwProceso = "18"
      Espera_Conexion_Camara(FechaPlay)
    Else
      MsgBox(Mensaje(Me.Name, 2), MsgBoxStyle.Information, Me.Name & " " & SwProceso)
    End If

    Exit Sub

EnProceso:
    cn.Close()
    Timer1.Enabled = False
    MsgBox(Mensaje(Me.Name, 1), MsgBoxStyle.Information, Me.Name)
    Me.Close()

  End Sub

  Private Sub Espera_Conexion_Camara(ByVal FechaPlay As String)

    Dim Count As Double
    Do While True

      ' Closing the window while this waits destroys the player (FormClosing).
      If AxMedia1 Is Nothing Then Exit Do
      ' Playback is requested only once the status reaches 48. Otherwise the loop gives up after
      ' 100000 checks, a millisecond apart.
      If AxMedia1.ConnectionStatus >= 48 Then
        Reproducir(1, FechaPlay)
        Exit Do
      End If
      Count = Count + 1
      If Count > 100000 Then
        Timer1.Enabled = False
        MsgBox(Mensaje(Me.Name, 2), MsgBoxStyle.Information, Me.Name & " (" & AxMedia1.ConnectionStatus & ")")
        ' After this the control is Nothing, so later uses of AxMedia1 raise errors, which
        ' Timer1_Tick and FormClosing handle; the playback buttons check for it.
        AxMedia1.DestroyMethod()
        AxMedia1 = Nothing
        Exit Do
      End If
      ' The window and the control go on handling their messages while the connection is made.
      System.Threading.Thread.Sleep(1)
      Application.DoEvents()

    Loop

  End Sub

  ''' <summary>
  ''' This sends a playback command over the HTTP port and returns the response body, or "" if the
  ''' URI is not http. Callers use action 0 with timestamp 0 to stop.
  ''' </summary>
  Private Function Reproducir(ByVal Accion As Object, ByVal Instante As Object) As String

    Dim Respuesta As String = ""

    Dim IP2 As String = IP
    Dim Puerto2 As String = Puertohttp
    Dim Usuario2 As String = Usuario
    Dim Pw2 As String = Pw
    Dim UID2 As String = UID
    Dim Accion2 As String = Accion
    Dim Instante2 As String = Instante

    'Construct a request Uri for our url
    Dim myUri As New Uri("http://" & IP2 & ":" & Puerto2 & "/system/playbackctrl.cgi?uid=" & UID2 & "&action=" & Accion2 & "&timestamp=" & Instante2)
    'Encode the ID and Password combination in Base64 - "domain\username:password"
    Dim Encoder As ASCIIEncoding = New ASCIIEncoding()
    Dim TokenBytes As Byte() = Encoder.GetBytes(Usuario2 & ":" & Pw2)
    If myUri.Scheme = Uri.UriSchemeHttp Then
      'Create a HttpWebrequest 
      Dim myHtttpWReq As HttpWebRequest = CType(WebRequest.Create(myUri), HttpWebRequest)
      'Add a basic Authorization header with our formatted token as its value
      myHtttpWReq.Headers.Add(HttpRequestHeader.Authorization, "Basic " + Convert.ToBase64String(TokenBytes, 0, TokenBytes.Length))
      'Get the response 
      myHtttpWReq.Method = "POST"
      Dim myHtttpWRes As HttpWebResponse = myHtttpWReq.GetResponse
      'Put the response into a stream
      Dim resStream As New StreamReader(myHtttpWRes.GetResponseStream)
      'Read the entire stream and show it
      Dim web As String = resStream.ReadToEnd()
      myHtttpWRes.Close()

      Respuesta = web

    End If

    Return Respuesta

  End Function

  Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click

    ' This is also called from Timer1_Tick when the event window ends.
    Reproducir(0, 0)
    Timer1.Enabled = False

  End Sub

  Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click

    ' A connection that timed out has destroyed the player (Espera_Conexion_Camara).
    If AxMedia1 Is Nothing Then Exit Sub
    Reproducir(1, AxMedia1.Timestamp)
    lblVideo2.Text = Convertir_TimeStamp_Date(AxMedia1.Timestamp)
    Timer1.Enabled = True

  End Sub

  Private Sub btnInicio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInicio.Click

    ' A connection that timed out has destroyed the player (Espera_Conexion_Camara), before or
    ' during this restart.
    If AxMedia1 Is Nothing Then Exit Sub
    Reproducir(0, 0)
    AxMedia1.PlayControlMethod(2, Camara, CInt(UID))
    ' Back to the window's start in recorder time, as Visualizar_Video set it.
    Espera_Conexion_Camara(FechaHoraInicio)
    If AxMedia1 Is Nothing Then Exit Sub
    lblVideo2.Text = Convertir_TimeStamp_Date(AxMedia1.Timestamp)
    Timer1.Enabled = True

  End Sub

  Private Sub btnRev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRev.Click

    'Rebobinar
    If AxMedia1 Is Nothing Then Exit Sub
    Reproducir(0, 0)
    AxMedia1.PlayControlMethod(2, Camara, CInt(UID))
    Reproducir(3, AxMedia1.Timestamp)
    lblVideo2.Text = Convertir_TimeStamp_Date(AxMedia1.Timestamp)
    Timer1.Enabled = True
    ' The numeric timestamp is passed as the FechaPlay text and forwarded as the playback
    ' timestamp.
    Espera_Conexion_Camara(AxMedia1.Timestamp)
  End Sub

End Class
