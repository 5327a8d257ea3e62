' Polls the .\Mvtos folder on a timer for pending .Jalnotor event files, trims the backlog, and
' shows the first file's event in a popup at the bottom-right of the screen. Each file is read as
' the INI section "Movimiento" through AllaDor2.LeeINI. Its connection string drives OleDb lookups
' of the display time, the door's recorder and camera, and the recorder's details, and the results
' go into AllaDor2's shared fields. The popup is sized for photo, video, both or neither, coloured
' by movement type, and may open AllaDor3, AllaDor3Pan or AllaDor3Vis as an owned window. After
' AllaDor2.Esperar returns, the file is archived to Mvtos\Cop and deleted, the fields are cleared,
' and the timer restarts.
Imports System.Data.OleDb


Public Class AllaDor

    ''' <summary>
    ''' Seconds passed to AllaDor2.Esperar while the popup is up: reset to 5 for each event,
    ''' replaced by FConfig's xVal1, and raised to preamble plus postamble when video is shown.
    ''' </summary>
    Private Segundos_Activo As Double

    ''' <summary>
    ''' Overwritten with each event file's CONEXIONMDB key before any query runs.
    ''' </summary>
    Public CONEXIONMDB As String

    ''' <summary>
    ''' Anchors the form 10 pixels from the bottom-right corner of the primary screen's working
    ''' area, clears it and starts polling.
    ''' </summary>
    Private Sub AllaDor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = Screen.PrimaryScreen.WorkingArea.Height - Me.Height - 10
        Me.Left = Screen.PrimaryScreen.WorkingArea.Width - Me.Width - 10
        ' The designer sets it too: Mono, when it changes on a window already made, makes a second
        ' window and leaves the first on screen.
        ShowInTaskbar = False
        Iniciar_Campos()
        Timer1.Enabled = True
    End Sub


    ''' <summary>
    ''' Hides and empties the photo and the eight labels and resets the background, so nothing from
    ''' the previous event remains; runs at load and after each processed file. On Error Resume Next
    ''' keeps one failing line from stopping the rest.
    ''' </summary>
    Private Sub Iniciar_Campos()
        On Error Resume Next
        Foto1.Visible = False
        lblDato1.Visible = False
        lblDato2.Visible = False
        lblDato3.Visible = False
        lblDato4.Visible = False
        lblDato5.Visible = False
        lblDato6.Visible = False
        lblDato7.Visible = False
        lblDato8.Visible = False
        Foto1.Load("") : lblDato1.Text = "" : lblDato2.Text = "" : lblDato3.Text = "" : lblDato4.Text = "" : lblDato5.Text = "" : lblDato6.Text = "" : lblDato7.Text = "" : lblDato8.Text = ""
        Me.BackColor = Color.White

    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim Fichero As String
        Dim sitio As Double
        Dim xPerif As Double
        Dim Periferico As String
        Dim cam As String
        Dim SqS As String
        Dim Foto As String
        Dim Nom_Sitio As String
        Dim Nom_Periferico As String
        Dim DAcceso As String
        Dim Fych As String
        Dim wav As String
        Dim wavbad As String
        Dim TipoAcceso As String
        Dim Sitiox As String
        Dim Video As String
        Dim SwFoto As String
        Dim Elemento As String
        Dim cnstring As String
        Dim c As String
        Dim frmNew As New Form

        On Error Resume Next
        Dim Limite_Ficheros As Integer = 3
        ' The timer stays off for the whole run, so no new tick can start another event during the
        ' long waits below; it is turned back on at the end.
        Timer1.Enabled = False

        Dim q As Double
        q = 0
        Dim Traza As Boolean
        Traza = False

        ' Audio.Play raises at once for a missing sound file on Windows (On Error Resume Next skips it);
        ' Mono's raises on a pool thread and ends the program, so each Play asks whether the file exists.
        ' ¿Hay pendientes?
        c = ".\Full.wav"
        Fichero = Dir(".\Mvtos\*.Jalnotor", vbNormal)   ' Recupera la primera entrada.
        ' Counts every pending file. The first three are kept, and each file after them is deleted
        ' unseen. Traza makes Full.wav play and Esperar(1) run only once per tick. Example: with
        ' five pending files, the fourth and fifth are deleted and the sound plays once.
        Do While Len(Fichero) <> 0 ' Inicia el bucle mientras haya ELAS sin procesar.
            q = q + 1
            If q <= Limite_Ficheros Then ' MIENTRAS NO SUPERE EL LIMITE
            Else
                Kill(".\Mvtos\" & Fichero)
                If Traza = False Then
                    Traza = True
                    If System.IO.File.Exists(c) Then My.Computer.Audio.Play(c, AudioPlayMode.Background)
                    AllaDor2.Esperar(1)
                End If
            End If
            Fichero = Dir()   ' Recupera la siguiente entrada.
        Loop
        ' The listing restarts so the first surviving file is the one shown; only one event is
        ' handled per tick.
        Fichero = Dir(".\Mvtos\*.Jalnotor", vbNormal)   ' Recupera la primera entrada.
        If Len(Fichero) <> 0 Then
            cnstring = AllaDor2.LeeINI(".\Mvtos\" & Fichero, "Movimiento", "CONEXIONMDB", "")
            ' With a blank connection string nothing is displayed, but the file is still archived
            ' and deleted below.
            If Trim(cnstring) = "" Then
            Else
                Foto = AllaDor2.LeeINI(".\Mvtos\" & Fichero, "Movimiento", "Foto", "")
                Elemento = Trim(AllaDor2.LeeINI(".\Mvtos\" & Fichero, "Movimiento", "Tag", ""))
                DAcceso = AllaDor2.LeeINI(".\Mvtos\" & Fichero, "Movimiento", "Tipo_Movimiento", "")
                Periferico = AllaDor2.LeeINI(".\Mvtos\" & Fichero, "Movimiento", "Periferico", "")
                cam = AllaDor2.LeeINI(".\Mvtos\" & Fichero, "Movimiento", "Nombre", "")
                Fych = AllaDor2.LeeINI(".\Mvtos\" & Fichero, "Movimiento", "FechaHora", "")
                wav = AllaDor2.LeeINI(".\Mvtos\" & Fichero, "Movimiento", "Archivo_Sonido", "")
                wavbad = AllaDor2.LeeINI(".\Mvtos\" & Fichero, "Movimiento", "Archivo_Sonido_Rechazo", "")
                TipoAcceso = AllaDor2.LeeINI(".\Mvtos\" & Fichero, "Movimiento", "Tipo_Acceso", "")
                ' Sitio and xPeriferico default to "0", go through Valor, and are placed unquoted
                ' into the FDoor queries.
                sitio = AllaDor2.Valor(AllaDor2.LeeINI(".\Mvtos\" & Fichero, "Movimiento", "Sitio", "0"))
                xPerif = AllaDor2.Valor(AllaDor2.LeeINI(".\Mvtos\" & Fichero, "Movimiento", "xPeriferico", "0"))
                Nom_Periferico = Trim(AllaDor2.LeeINI(".\Mvtos\" & Fichero, "Movimiento", "Nombre_Periferico", ""))
                Nom_Sitio = Trim(AllaDor2.LeeINI(".\Mvtos\" & Fichero, "Movimiento", "Nombre_Sitio", ""))
                Sitiox = Trim(AllaDor2.LeeINI(".\Mvtos\" & Fichero, "Movimiento", "Sitiox", ""))
                Video = "N"
                ' A missing Video key gives "N" and a missing SwFoto gives "S"; only the exact
                ' values "S" and "N" match the layout branches below.
                Video = AllaDor2.LeeINI(".\Mvtos\" & Fichero, "Movimiento", "Video", "N")
                SwFoto = AllaDor2.LeeINI(".\Mvtos\" & Fichero, "Movimiento", "SwFoto", "S")
                CONEXIONMDB = cnstring
                Segundos_Activo = 5
                ' One connection is opened and closed around each group of queries and is reused
                ' for the video lookups.
                Dim Cn As New OleDbConnection(CONEXIONMDB)
                Dim Da As New OleDbDataAdapter
                Dim Dat As New OleDbDataAdapter
                Dim Ds As New DataSet
                Dim Ds1 As New DataSet
                Dim Ds2 As New DataSet
                Dim Ds3 As New DataSet
                Cn.Open()
                SqS = "Select * from FConfig Where xCode = 50 "
                Da = New OleDbDataAdapter(SqS, Cn) : Ds.Clear() : Da.SelectCommand.CommandText = SqS : Da.Fill(Ds)
                If Ds.Tables(0).Rows.Count = 0 Then
                Else
                    Dim Filx As DataRow = Ds.Tables(0).Rows(0)
                    Segundos_Activo = AllaDor2.Valor(AllaDor2.Validar(Filx.Item("xVal1")))
                End If
                Cn.Close()
                ' A configured value of zero ends the whole application through End before
                ' anything is shown. With no xCode 50 row, the default of 5 stays.
                If Segundos_Activo = 0 Then
                    End
                End If

                ' Recorder and camera are zeroed first, so a door with no FDoor row turns video
                ' off instead of reusing the previous event's values.
                AllaDor2.Grabador_General = 0 : AllaDor2.Camara_General = 0 : Foto1.Load("")
                Cn.Open()
                SqS = "Select xSgPre, xSgPost, xWriter, xCameraNB, xDescription from FDoor where xSite = " & sitio & " and xDoor = " & xPerif
                Da = New OleDbDataAdapter(SqS, Cn) : Ds1.Clear() : Da.SelectCommand.CommandText = SqS : Da.Fill(Ds1)
                If Ds1.Tables(0).Rows.Count = 0 Then
                Else
                    AllaDor2.Segundos_Preambulo_General = AllaDor2.Valor(AllaDor2.Validar(Ds1.Tables(0).Rows(0).Item("xSgPre")))
                    AllaDor2.Segundos_PostAmbulo_General = AllaDor2.Valor(AllaDor2.Validar(Ds1.Tables(0).Rows(0).Item("xSgPost")))
                    AllaDor2.Grabador_General = AllaDor2.Valor(AllaDor2.Validar(Ds1.Tables(0).Rows(0).Item("xWriter")))
                    AllaDor2.Camara_General = AllaDor2.Valor(AllaDor2.Validar(Ds1.Tables(0).Rows(0).Item("xCameraNb")))
                End If
                Cn.Close()


                ' DEFINE EL FLAG VIDEO
                If AllaDor2.Grabador_General = 0 Then
                    ' Video stays "S" only when both a recorder and a camera are set, and the
                    ' photo needs a non-blank Foto path.
                    Video = "N"
                End If
                If AllaDor2.Camara_General = 0 Then
                    Video = "N"
                End If
                If Trim(Foto) = "" Then
                    SwFoto = "N"
                End If
                ' ¿Muestro solo foto, solo video o ambos? 
                If SwFoto = "N" And Video = "N" Then
                    ' Layouts: neither is 252x140, video only is 338x420, photo only is 252x379,
                    ' both is 552x420; each re-anchors to the bottom-right. Flag values other than
                    ' "S"/"N" match no branch and keep the previous size.
                    Me.Height = 140 : Me.Width = 252 : Me.Top = Screen.PrimaryScreen.WorkingArea.Height - Me.Height - 10 : Me.Left = Screen.PrimaryScreen.WorkingArea.Width - Me.Width - 10
                    Foto1.Visible = False
                End If
                If SwFoto = "N" And Video = "S" Then
                    ' Redimensiono
                    Me.Height = 420 : Me.Width = 338 : Me.Top = Screen.PrimaryScreen.WorkingArea.Height - Me.Height - 10 : Me.Left = Screen.PrimaryScreen.WorkingArea.Width - Me.Width - 10
                    Foto1.Visible = False
                    ' The popup's bounds go to AllaDor2.Principal_* only in the two layouts that
                    ' include video.
                    AllaDor2.Principal_Left = Me.Left : AllaDor2.Principal_Top = Me.Top : AllaDor2.Principal_Width = Me.Width : AllaDor2.Principal_Height = Me.Height
                End If
                If SwFoto = "S" And Video = "N" Then
                    ' Redimensiono
                    Me.Height = 379 : Me.Width = 252 : Me.Top = Screen.PrimaryScreen.WorkingArea.Height - Me.Height - 10 : Me.Left = Screen.PrimaryScreen.WorkingArea.Width - Me.Width - 10
                    Foto1.Visible = True
                End If
                If SwFoto = "S" And Video = "S" Then
                    Me.Height = 420 : Me.Width = 552 : Me.Top = Screen.PrimaryScreen.WorkingArea.Height - Me.Height - 10 : Me.Left = Screen.PrimaryScreen.WorkingArea.Width - Me.Width - 10
                    Foto1.Visible = True
                    AllaDor2.Principal_Left = Me.Left : AllaDor2.Principal_Top = Me.Top : AllaDor2.Principal_Width = Me.Width : AllaDor2.Principal_Height = Me.Height
                End If

                ' Asigno el logo
                Foto1.Image = Fondo.Image
                ' Fondo's image is set first, so if loading the Foto path fails, the logo stays in
                ' place.
                Foto1.Load(Foto)
                ' DoEvents and Refresh let the resized form repaint before the labels are filled.
                AllaDor2.DoEvents()
                Me.Refresh()
                AllaDor2.DoEvents()
                lblDato1.Text = Fych : lblDato2.Text = Elemento : lblDato3.Text = cam : lblDato4.Text = Periferico : lblDato5.Text = Nom_Periferico : lblDato6.Text = Sitiox : lblDato7.Text = Nom_Sitio : lblDato8.Text = TipoAcceso
                ' Tipo_Movimiento with numeric value 0 gives green and Archivo_Sonido; any other
                ' value gives red and Archivo_Sonido_Rechazo.
                If AllaDor2.Valor(DAcceso) = 0 Then
                    Me.BackColor = ModeloVerde.BackColor
                    If System.IO.File.Exists(wav) Then My.Computer.Audio.Play(wav, AudioPlayMode.Background)
                Else
                    Me.BackColor = ModeloRojo.BackColor
                    If System.IO.File.Exists(wavbad) Then My.Computer.Audio.Play(wavbad, AudioPlayMode.Background)
                End If

                lblDato1.Visible = True : lblDato2.Visible = True : lblDato3.Visible = True : lblDato4.Visible = True : lblDato5.Visible = True : lblDato6.Visible = True : lblDato7.Visible = True : lblDato8.Visible = True
                Me.Show()

                ' Veo el video
                If Video = "S" Then

                    Dim NombreGrabacion As String
                    NombreGrabacion = ""
                    NombreGrabacion = Fych
                    ' Rearranges FechaHora by character position: a "DD/MM/YYYY hh:mm:ss" layout
                    ' becomes "YYYY:MM:DD:hh:mm:ss", which is stored in
                    ' AllaDor2.Fecha_Video_General. Characters 3, 6, 11, 14 and 17 are dropped
                    ' whatever they hold.
                    NombreGrabacion = Mid(NombreGrabacion, 7, 4) & ":" & Mid(NombreGrabacion, 4, 2) & ":" & Mid(NombreGrabacion, 1, 2) & ":" & Mid(NombreGrabacion, 12, 2) & ":" & Mid(NombreGrabacion, 15, 2) & ":" & Mid(NombreGrabacion, 18, 2)
                    If NombreGrabacion <> "" Then

                        ' The shared values are reset before FDoor is read again, so a missing row
                        ' leaves zeros and turns video off below.
                        AllaDor2.Grabador_General = 0
                        AllaDor2.Camara_General = 0
                        AllaDor2.Segundos_Preambulo_General = 0
                        AllaDor2.Segundos_PostAmbulo_General = 0

                        AllaDor2.Fecha_Video_General = NombreGrabacion

                        Cn.Open()
                        SqS = "Select * from FSites"
                        Dat = New OleDbDataAdapter(SqS, Cn) : Ds2.Clear() : Dat.SelectCommand.CommandText = SqS : Dat.Fill(Ds2)
                        If Ds2.Tables(0).Rows.Count < 2 Then
                        End If

                        ' Si Existe en Servidor define preámbulo y Posámbulo
                        SqS = "Select xSgPre, xSgPost, xWriter, xCameraNB, xDescription from FDoor where xSite = " & sitio & " and xDoor = " & xPerif
                        Da = New OleDbDataAdapter(SqS, Cn) : Ds1.Clear() : Da.SelectCommand.CommandText = SqS : Da.Fill(Ds1)
                        If Ds1.Tables(0).Rows.Count = 0 Then
                        Else
                            AllaDor2.Segundos_Preambulo_General = AllaDor2.Valor(AllaDor2.Validar(Ds1.Tables(0).Rows(0).Item("xSgPre")))
                            AllaDor2.Segundos_PostAmbulo_General = AllaDor2.Valor(AllaDor2.Validar(Ds1.Tables(0).Rows(0).Item("xSgPost")))
                            AllaDor2.Grabador_General = AllaDor2.Valor(AllaDor2.Validar(Ds1.Tables(0).Rows(0).Item("xWriter")))
                            AllaDor2.Camara_General = AllaDor2.Valor(AllaDor2.Validar(Ds1.Tables(0).Rows(0).Item("xCameraNb")))
                        End If

                        ' Ajusto la Duración si es mayor que el pre/post
                        If AllaDor2.Segundos_PostAmbulo_General + AllaDor2.Segundos_Preambulo_General > Segundos_Activo Then
                            ' The display time is stretched to cover the whole clip. Example: a
                            ' preamble of 10 and a postamble of 15 with Segundos_Activo at 5 give
                            ' 25. A shorter clip leaves the time unchanged.
                            Segundos_Activo = AllaDor2.Segundos_PostAmbulo_General + AllaDor2.Segundos_Preambulo_General
                        End If

                        ' DEFINE EL FLAG VIDEO
                        If AllaDor2.Grabador_General = 0 Then
                            Video = "N"
                        End If
                        If AllaDor2.Camara_General = 0 Then
                            Video = "N"
                        End If

                        ' Leo el Servidor de Grabación 
                        SqS = "Select * from FVidWriter Where xNb = " & AllaDor2.Grabador_General
                        Da = New OleDbDataAdapter(SqS, Cn) : Ds3.Clear() : Da.SelectCommand.CommandText = SqS : Da.Fill(Ds3)
                        ' Recorder fields are cleared first. With no FVidWriter row they stay
                        ' empty and Tipo_Grabador stays 0, which still selects AllaDor3 below when
                        ' the recorder and camera numbers are nonzero.
                        AllaDor2.IP = "" : AllaDor2.Puerto = "" : AllaDor2.Usuario = "" : AllaDor2.Pw = "" : AllaDor2.Puertohttp = "" : AllaDor2.Tipo_Grabador = 0
                        If Ds3.Tables(0).Rows.Count = 0 Then
                        Else
                            AllaDor2.IP = Trim(AllaDor2.Validar(Ds3.Tables(0).Rows(0).Item("xIP")))
                            AllaDor2.Puerto = Trim(AllaDor2.Validar(Ds3.Tables(0).Rows(0).Item("xPort")))
                            AllaDor2.Usuario = Trim(AllaDor2.Validar(Ds3.Tables(0).Rows(0).Item("xUser")))
                            AllaDor2.Pw = Trim(AllaDor2.Validar(Ds3.Tables(0).Rows(0).Item("xPassWord")))
                            AllaDor2.Puertohttp = Trim(AllaDor2.Validar(Ds3.Tables(0).Rows(0).Item("xPortHttp")))
                            AllaDor2.Tipo_Grabador = AllaDor2.Valor(AllaDor2.Validar(Ds3.Tables(0).Rows(0).Item("xType")))
                        End If

                        ' Type 3 calls Esperar(20) while the connection is still open, before
                        ' AllaDor3Pan is shown.
                        If AllaDor2.Tipo_Grabador = 3 Then
                            AllaDor2.Esperar(20)
                        End If

                        Cn.Close()

                        If AllaDor2.Grabador_General = 0 Or AllaDor2.Camara_General = 0 Then
                        Else

                            ' Elijo un sistema diferente de visualización de vídeo según el grabador.
                            If AllaDor2.Tipo_Grabador <= 2 Then
                                ' Types up to 2, including 0, open AllaDor3; type 3 opens
                                ' AllaDor3Pan; types 4 to 7 open AllaDor3Vis; types above 7 open
                                ' no window. Each is shown with this popup as its owner.
                                frmNew = AllaDor3
                                On Error Resume Next
                                frmNew.Show(Me)
                            End If
                            If AllaDor2.Tipo_Grabador = 3 Then
                                frmNew = AllaDor3Pan
                                On Error Resume Next
                                frmNew.Show(Me)
                            End If
                            If AllaDor2.Tipo_Grabador = 4 Or AllaDor2.Tipo_Grabador = 5 Or AllaDor2.Tipo_Grabador = 6 Or AllaDor2.Tipo_Grabador = 7 Then
                                frmNew = AllaDor3Vis
                                On Error Resume Next
                                frmNew.Show(Me)
                            End If

                        End If

                    Else
                    End If
                Else
                End If
                ' The popup and any video window stay on screen until Esperar returns.
                AllaDor2.Esperar(Segundos_Activo)
                ' Hay que eliminar los avisos

                On Error Resume Next
                ' Video is still "S" only when the checks that allow a video window have passed;
                ' otherwise frmNew is still the blank form created at the start.
                If Video = "S" Then
                    frmNew.Close()
                End If
            End If

            ' Every processed event, shown or not, ends up archived in Mvtos\Cop and removed from
            ' Mvtos. On Error Resume Next lets the run go on when MkDir raises because the folder
            ' already exists.
            ' Mono's MkDir takes the backslash as part of the name even under MONO_IOMAP: the folder is
            ' named through Path.Combine, which gives "Mvtos\Cop" on Windows.
            MkDir(System.IO.Path.Combine("Mvtos", "Cop"))
            ' The copy comes before Kill, so the event is in Mvtos\Cop before it leaves Mvtos.
            FileCopy(".\Mvtos\" & Fichero, ".\Mvtos\Cop\" & Fichero)
            Kill(".\Mvtos\" & Fichero)
            Iniciar_Campos()
        End If
        ' The timer restarts and the form hides on every tick, including ticks that find no file.
        Timer1.Enabled = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Empty handler; despite its name, it is wired to lblDato8.Click.
    ''' </summary>
    Private Sub lblDato5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDato8.Click

    End Sub

    ''' <summary>
    ''' Empty handler for clicks on lblDato6.
    ''' </summary>
    Private Sub lblDato6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDato6.Click

    End Sub
End Class
