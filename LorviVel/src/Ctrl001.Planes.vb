' Maintains the database behind the Ctrl001 form and drives its plans and free-access panel. Each
' database routine opens its own OleDbConnection from CONEXIONMDB, runs fixed SQL and closes it.
' Borrado_Automatico_Datos purges old movements using a retention setting, Crear_Campos adds
' columns to existing tables, and Convertir_Visitas copies FVisit rows into FVisitEx once. The two
' combo boxes, CentralPlan and CentralLibreAcceso, both reset the indicators, reload plan
' visibility through Cargar_Planes and then call Leer_Planes_Y_Libre_Acceso. TimerParpadeo_Tick
' then reads the shared flags (Sw_Sin_Grupo_Libre_Acceso and the Sw_*_Parpadeando switches) to
' show or blink those indicators.
Imports System.Data.OleDb
Imports System.IO.Ports
Imports System.Text
Imports System.IO
Imports Microsoft.VisualBasic
Imports System
Imports System.Net
Imports System.Net.NetworkInformation

Partial Friend Class Ctrl001
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes FMvtos rows older than a retention period in days, read from the xVal1 field of the
    ''' FConfig row whose xCode is 4. A missing row or a value of 0 turns the purge off.
    ''' </summary>
    Private Sub Borrado_Automatico_Datos()
        'Borramos los mvtos anteriores a la fecha de validez
        Dim conexion As New OleDbConnection(CONEXIONMDB)
        Dim DCadena As String
        Dim Registro As System.Data.DataRow
        Dim Adaptador As New OleDbDataAdapter
        Dim Datos_SubcriptoresV As New DataSet
        Dim db_FConfig As Double
        Dim dtfecha As Date
        Dim DCommand As OleDbCommand
        Dim J As Double

        On Error GoTo ErrorHandler

        ' Starts at 0 so that an empty FConfig result is treated as "do not purge".
        db_FConfig = 0
        conexion.Open()
        DCadena = "Select * from FConfig where xCode = 4"
        Adaptador = New OleDbDataAdapter(DCadena, conexion)
        Datos_SubcriptoresV.Clear()
        Adaptador.SelectCommand.CommandText = DCadena
        Adaptador.Fill(Datos_SubcriptoresV)
        ' Only the first matching row is used, even if several rows carry xCode 4.
        If Datos_SubcriptoresV.Tables(0).Rows.Count <> 0 Then
            Registro = Datos_SubcriptoresV.Tables(0).Rows(0)
            db_FConfig = Valor(Validar(Registro("xVal1")))
        End If
        conexion.Close()

        If db_FConfig = 0 Then
            Exit Sub
        End If

        ' Both status texts show the same message while the delete runs, and the normal path
        ' clears them again afterwards.
        sts1.Panels(6).Text = Mensaje("Ctrl001", 205)
        lblExpbloques.Text = Mensaje("Ctrl001", 205)
        ' The cutoff is the current moment minus the configured days, time of day included. For
        ' example, a value of 30 gives a cutoff of exactly 30 days earlier, so a movement stamped
        ' one second before that is deleted and one stamped one second after it is kept.
        dtfecha = DateAdd("d", -1 * db_FConfig, Now)

        conexion.Open()
        DCadena = "Delete * from FMvtos "
        ' The date is written as a #...# literal with the month first, which is the order the
        ' Access SQL dialect expects in date literals whatever the machine's regional settings
        ' are.
        DCadena = DCadena & " Where xDate < #" & Format(dtfecha, "MM-dd-yyyy HH:mm:ss") & "# "
        DCommand = New OleDbCommand(DCadena, conexion)
        ' ExecuteNonQuery returns the number of rows the DELETE removed. J stores that number.
        J = DCommand.ExecuteNonQuery()
        conexion.Close()
        sts1.Panels(6).Text = ""
        lblExpbloques.Text = ""

        Exit Sub
' Any failure in either query lands here. Closing an OleDbConnection that is already closed is
' harmless, and the SQL text last built is passed to Visualizar_Error.
ErrorHandler:
        conexion.Close()
        Visualizar_Error("Main - Bor. Mvtos. : " + DCadena)
    End Sub

    Private Sub Sincronizar_Fecha_Grabadores()
        Dim conexion As New OleDbConnection(CONEXIONMDB)
        Dim DCadena As String
        Dim Adaptador As New OleDbDataAdapter
        Dim Datos_SubcriptoresV As New DataSet
        Dim i As Integer
        Dim sHIP As String
        Dim sPort As String
        Dim sHPort As String
        Dim sUser As String
        Dim sPasw As String
        Dim Scadena As String

        On Error Resume Next

        Exit Sub

        If Sw_Grabador_Sincronizado = True Then
            Exit Sub
        End If
        Sw_Grabador_Sincronizado = True
        If Trim(Validar(DataGrid1.Item(1, 0).Value)) = "" Then
            Exit Sub
        End If

        Scadena = Format(CDate(DataGrid1.Item(1, 0).Value), "yyyy:MM:dd:HH:mm:ss")

        conexion.Open()
        DCadena = "Select * from FVidWriter order by xNb "
        Adaptador = New OleDbDataAdapter(DCadena, conexion)
        Datos_SubcriptoresV.Clear()
        Adaptador.SelectCommand.CommandText = DCadena
        Adaptador.Fill(Datos_SubcriptoresV)
        For i = 0 To Datos_SubcriptoresV.Tables(0).Rows.Count - 1
            sHIP = ""
            sPort = ""
            sUser = ""
            sPasw = ""
            sHPort = ""
            sHIP = Convertir_IP(Trim(Validar(Datos_SubcriptoresV.Tables(0).Rows(0)("xIP"))))
            sPort = Trim(Validar(Datos_SubcriptoresV.Tables(0).Rows(0)("xPort")))
            sUser = Trim(Validar(Datos_SubcriptoresV.Tables(0).Rows(0)("xUser")))
            sPasw = Trim(Validar(Datos_SubcriptoresV.Tables(0).Rows(0)("xPassWord")))
            sHPort = Trim(Validar(Datos_SubcriptoresV.Tables(0).Rows(0)("xPortHttp")))

            ' Create an instance of a Ping object.
            Dim pingSender As New Ping

            ' Specify an Internet Protocol address.
            Dim address As IPAddress = IPAddress.Parse(sHIP)
            ' Send the ping and store the reply.
            Dim reply As PingReply = pingSender.Send(sHIP)

            If reply.Status = IPStatus.Success Then

                Dim uriUid As New Uri(("http://" + sHIP + ":" + sHPort + "/system/getuid.cgi"))
                Dim asciiEnc = New System.Text.ASCIIEncoding()
                Dim codedas As Byte() = asciiEnc.GetBytes(sUser + ":" + sPasw)
                Dim HttpDato As System.Net.HttpWebRequest
                Dim HttpDato_response As System.Net.HttpWebResponse
                Dim HttpDato_Reader As System.IO.StreamReader
                Dim HttpDato_Stream As Stream
                Dim s As String
                Dim loc As Integer
                Dim locLen As Integer
                Dim sUid As String
                Dim HttpDato1 As System.Net.HttpWebRequest
                Dim HttpDato_response1 As System.Net.HttpWebResponse
                Dim HttpDato_Reader1 As System.IO.StreamReader
                Dim HttpDato_Stream1 As Stream
                Dim s1 As String

                If uriUid.Scheme = Uri.UriSchemeHttp Then
                    HttpDato = System.Net.WebRequest.Create(uriUid)
                    HttpDato.Headers.Add(System.Net.HttpRequestHeader.Authorization, "Basic " + System.Convert.ToBase64String(codedas, 0, codedas.Length))
                    HttpDato.Method = "POST"
                    HttpDato_response = HttpDato.GetResponse
                    HttpDato_Stream = HttpDato_response.GetResponseStream
                    HttpDato_Reader = New System.IO.StreamReader(HttpDato_Stream)
                    s = HttpDato_Reader.ReadToEnd()
                    HttpDato_response.Close()
                    loc = s.IndexOf("uid=") + Len("uid=")
                    locLen = s.Substring(loc).IndexOf(Chr(10))
                    sUid = Mid(s, loc + 1, locLen)

                End If

                Dim uri1 As New Uri(("http://" + sHIP + ":" + sHPort + "/param.cgi?action=set&svr.system.time=" + Scadena))
                If uri1.Scheme = Uri.UriSchemeHttp Then
                    HttpDato1 = System.Net.WebRequest.Create(uri1)
                    HttpDato1.Headers.Add(System.Net.HttpRequestHeader.Authorization, "Basic " + System.Convert.ToBase64String(codedas, 0, codedas.Length))
                    HttpDato1.Method = "POST"
                    HttpDato_response1 = HttpDato1.GetResponse
                    HttpDato_Stream1 = HttpDato_response1.GetResponseStream
                    HttpDato_Reader1 = New System.IO.StreamReader(HttpDato_Stream1)
                    s1 = HttpDato_Reader1.ReadToEnd()
                    HttpDato_response1.Close()

                End If

            End If
        Next i

        conexion.Close()
    End Sub

    ''' <summary>
    ''' Each resize re-anchors the right-hand controls, so they track the form's right edge.
    ''' </summary>
    Private Sub Ctrl001_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Rediseñar_Paneles()
    End Sub

    ''' <summary>
    ''' Keeps the grid and its companion controls aligned to the form's right edge with a 20-pixel
    ''' margin. For example, with Width 1000, DataGrid1.Width 400 and Panel3.Width 150, the grid
    ''' goes to 580, Panel2 to 580, Panel3 to 580+400-150 = 830, CuadroVerde to 577 and CuadroRojo
    ''' to 827.
    ''' </summary>
    Private Sub Rediseñar_Paneles()
        DataGrid1.Left = Width - DataGrid1.Width - 20
        Panel2.Left = DataGrid1.Left
        Panel3.Left = DataGrid1.Left + DataGrid1.Width - Panel3.Width
        ' The coloured squares sit 3 pixels left of their panels, so they frame the panel whose
        ' state they signal.
        CuadroRojo.Left = Panel3.Left - 3
        CuadroVerde.Left = Panel2.Left - 3
        lblTitPlanes.Left = Panel2.Left
        lblTitEstado.Left = Panel3.Left

        ' fr1 and picSalir use the same 20-pixel right margin. Picture4 is then placed so that its
        ' right edge touches picSalir's left edge.
        fr1.Left = Width - fr1.Width - 20
        picSalir.Left = Width - picSalir.Width - 20
        Picture4.Left = picSalir.Left - Picture4.Width
    End Sub

    ''' <summary>
    ''' Copies every FVisit row into FVisitEx, stamping each copy with the first site number from
    ''' FSites. It does nothing when FVisitEx already has any rows, so the copy happens at most
    ''' once.
    ''' </summary>
    Private Sub Convertir_Visitas()
        Dim Conexion As New OleDbConnection(CONEXIONMDB)
        Dim Adaptador As New OleDbDataAdapter
        Dim Adaptador_FVisitEx As New OleDbDataAdapter
        Dim Adaptador_FSites As New OleDbDataAdapter
        Dim Registro As System.Data.DataRow
        Dim CadSQL As String
        Dim Datos_FVisit As New DataSet
        Dim Datos_FVisitEx As New DataSet
        Dim i As Integer
        Dim ComandBuilder As OleDbCommandBuilder
        Dim Datos_FSites As New DataSet
        Dim Central As Double

        ' With Resume Next, a failing statement is skipped and the next one runs. A failure in the
        ' middle of the copy can therefore leave only some rows in FVisitEx.
        On Error Resume Next

        Conexion.Open()

        CadSQL = "Select * from FVisitEx"
        Adaptador_FVisitEx = New OleDbDataAdapter(CadSQL, Conexion)
        Datos_FVisitEx.Clear()
        Adaptador_FVisitEx.SelectCommand.CommandText = CadSQL
        ' The command builder derives the INSERT and UPDATE statements from the "Select * from
        ' FVisitEx" text, so the copied columns must exist in FVisitEx under the same names.
        ComandBuilder = New OleDbCommandBuilder(Adaptador_FVisitEx)
        Adaptador_FVisitEx.UpdateCommand = ComandBuilder.GetUpdateCommand()
        Adaptador_FVisitEx.InsertCommand = ComandBuilder.GetInsertCommand()
        Adaptador_FVisitEx.Fill(Datos_FVisitEx)
        ' Any existing FVisitEx row means the copy has already been done, so the routine leaves at
        ' this point.
        If Datos_FVisitEx.Tables(0).Rows.Count <> 0 Then
            Conexion.Close()
            Exit Sub
        End If


        Central = 0
        ' Because the query sorts by xSite, the first row holds the lowest site number, and that
        ' number becomes Central. If that lowest value is 0, nothing is copied.
        CadSQL = "Select * from FSites order by xSite "
        Adaptador_FSites = New OleDbDataAdapter(CadSQL, Conexion)
        Datos_FSites.Clear()
        Adaptador_FSites.SelectCommand.CommandText = CadSQL
        Adaptador_FSites.Fill(Datos_FSites)
        If Datos_FSites.Tables(0).Rows.Count <> 0 Then
            Central = Valor(Validar(Datos_FSites.Tables(0).Rows(0)("xSite")))
        End If
        If Central = 0 Then
            Conexion.Close()
            Exit Sub
        End If

        CadSQL = "Select * from FVisit"
        Adaptador = New OleDbDataAdapter(CadSQL, Conexion)
        Datos_FVisit.Clear()
        Adaptador.SelectCommand.CommandText = CadSQL
        Adaptador.Fill(Datos_FVisit)
        For i = 0 To Datos_FVisit.Tables(0).Rows.Count - 1

            ' The new row is created from the FVisitEx table schema. Only xSite, the user and the
            ' two date/hour pairs are set, so every other FVisitEx column keeps its default.
            Registro = Datos_FVisitEx.Tables(0).NewRow
            Registro("xSite") = Central
            Registro("xUsr") = Datos_FVisit.Tables(0).Rows(i)("xUsr")
            Registro("xDate1") = Datos_FVisit.Tables(0).Rows(i)("xDate1")
            Registro("xHour1") = Datos_FVisit.Tables(0).Rows(i)("xHour1")
            Registro("xDate2") = Datos_FVisit.Tables(0).Rows(i)("xDate2")
            Registro("xHour2") = Datos_FVisit.Tables(0).Rows(i)("xHour2")
            Datos_FVisitEx.Tables(0).Rows.Add(Registro)
            ' Update is called once per added row. Rows already sent on an earlier call are
            ' accepted at that point, so each call inserts just the newest row.
            Adaptador_FVisitEx.Update(Datos_FVisitEx)
        Next i


        Conexion.Close()
    End Sub

    ''' <summary>
    ''' The tick does nothing while SW_CONECTADO is False.
    ''' </summary>
    Private Sub TimerControlAcceso_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerControlAcceso.Tick
        If SW_CONECTADO = False Then
            Exit Sub
        End If
        ' The timer is switched off during Leer_Tipo_Acceso so that no further tick fires during
        ' that call. Re-enabling it restarts the interval, so the next tick comes one full
        ' interval after the call finishes.
        TimerControlAcceso.Enabled = False

        Leer_Tipo_Acceso()

        TimerControlAcceso.Enabled = True
    End Sub

    ''' <summary>
    ''' Adds the newer columns to FGROUPS, FVIDWRITER, FTAG and FDOOR, using Access types: char(n)
    ''' is fixed-length text and double is a floating-point number.
    ''' </summary>
    Private Sub Crear_Campos()
        Dim conexion As New OleDbConnection(CONEXIONMDB)
        Dim DCadena As String
        Dim DCommand As OleDbCommand
        Dim J As Double


        ' An ALTER TABLE ADD fails when the column already exists. Resume Next moves past that
        ' failure to the next statement, so the routine can run on any database version and adds
        ' only the columns that are missing.
        On Error Resume Next


        conexion.Open()

        'Libre acceso para grupos
        DCadena = "ALTER TABLE FGROUPS ADD "
        DCadena = DCadena & "xName char(30) "
        DCommand = New OleDbCommand(DCadena, conexion)
        J = DCommand.ExecuteNonQuery()

        DCadena = "ALTER TABLE FVIDWRITER ADD "
        DCadena = DCadena & "xType char(10) "
        DCommand = New OleDbCommand(DCadena, conexion)
        J = DCommand.ExecuteNonQuery()

        DCadena = "ALTER TABLE FTAG ADD "
        DCadena = DCadena & "xPlate char(20) "
        DCommand = New OleDbCommand(DCadena, conexion)
        J = DCommand.ExecuteNonQuery()

        'Doors
        DCadena = "ALTER TABLE FDOOR ADD "
        DCadena = DCadena & "xLecSN char(10) "
        DCommand = New OleDbCommand(DCadena, conexion)
        J = DCommand.ExecuteNonQuery()

        DCadena = "ALTER TABLE FDOOR ADD "
        DCadena = DCadena & "xIPLec char(50) "
        DCommand = New OleDbCommand(DCadena, conexion)
        J = DCommand.ExecuteNonQuery()

        DCadena = "ALTER TABLE FDOOR ADD "
        DCadena = DCadena & "xPortLec char(50) "
        DCommand = New OleDbCommand(DCadena, conexion)
        J = DCommand.ExecuteNonQuery()

        DCadena = "ALTER TABLE FDOOR ADD "
        DCadena = DCadena & "xTR1 double "
        DCommand = New OleDbCommand(DCadena, conexion)
        J = DCommand.ExecuteNonQuery()

        DCadena = "ALTER TABLE FDOOR ADD "
        DCadena = DCadena & "xTR2 double "
        DCommand = New OleDbCommand(DCadena, conexion)
        J = DCommand.ExecuteNonQuery()

        DCadena = "ALTER TABLE FDOOR ADD "
        DCadena = DCadena & "xTR3 double "
        DCommand = New OleDbCommand(DCadena, conexion)
        J = DCommand.ExecuteNonQuery()

        DCadena = "ALTER TABLE FDOOR ADD "
        DCadena = DCadena & "xMode char(10) "
        DCommand = New OleDbCommand(DCadena, conexion)
        J = DCommand.ExecuteNonQuery()

        DCadena = "ALTER TABLE FDOOR ADD "
        DCadena = DCadena & "xRatio char(10) "
        DCommand = New OleDbCommand(DCadena, conexion)
        J = DCommand.ExecuteNonQuery()

        DCadena = "ALTER TABLE FDOOR ADD "
        DCadena = DCadena & "xCodCLec char(20) "
        DCommand = New OleDbCommand(DCadena, conexion)
        J = DCommand.ExecuteNonQuery()

        DCadena = "ALTER TABLE FDOOR ADD "
        DCadena = DCadena & "xCodSLec char(20) "
        DCommand = New OleDbCommand(DCadena, conexion)
        J = DCommand.ExecuteNonQuery()

        DCadena = "ALTER TABLE FDOOR ADD "
        DCadena = DCadena & "xNameLec char(50) "
        DCommand = New OleDbCommand(DCadena, conexion)
        J = DCommand.ExecuteNonQuery()

        DCadena = "ALTER TABLE FDOOR ADD "
        DCadena = DCadena & "xMacLec char(50) "
        DCommand = New OleDbCommand(DCadena, conexion)
        J = DCommand.ExecuteNonQuery()

        DCadena = "ALTER TABLE FDOOR ADD "
        DCadena = DCadena & "xIPLecExt char(50) "
        DCommand = New OleDbCommand(DCadena, conexion)
        J = DCommand.ExecuteNonQuery()

        DCadena = "ALTER TABLE FDOOR ADD "
        DCadena = DCadena & "xPortLecExt char(50) "
        DCommand = New OleDbCommand(DCadena, conexion)
        J = DCommand.ExecuteNonQuery()

        DCadena = "ALTER TABLE FDOOR ADD "
        DCadena = DCadena & "xCodCLecExt char(50) "
        DCommand = New OleDbCommand(DCadena, conexion)
        J = DCommand.ExecuteNonQuery()

        DCadena = "ALTER TABLE FDOOR ADD "
        DCadena = DCadena & "xCodSLecExt char(50) "
        DCommand = New OleDbCommand(DCadena, conexion)
        J = DCommand.ExecuteNonQuery()

        DCadena = "ALTER TABLE FDOOR ADD "
        DCadena = DCadena & "xchkExtern char(5) "
        DCommand = New OleDbCommand(DCadena, conexion)
        J = DCommand.ExecuteNonQuery()

        conexion.Close()
    End Sub

    Private Sub Tvw1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Tvw1.AfterSelect

    End Sub

    Private Sub Label15_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label15.Click

    End Sub

    Private Sub Tvw1_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Tvw1.AfterExpand

    End Sub

    Private Sub Tvw1_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles Tvw1.BeforeExpand

    End Sub

    Private Sub ModeloGrid_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles ModeloGrid.Navigate

    End Sub

    Private Sub Picture4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture4.Paint

    End Sub

    ''' <summary>
    ''' Double-clicking the tray icon brings the form back maximized and puts it back in the
    ''' taskbar. NotifyIconIm below does exactly the same.
    ''' </summary>
    Private Sub NotifyIconEx_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIconEx.MouseDoubleClick
        Me.Show()
        Me.ShowInTaskbar = True
        Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub NotifyIconIm_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIconIm.MouseDoubleClick
        Me.Show()
        Me.ShowInTaskbar = True
        Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub Cargar_Libre_Acceso()
    End Sub

    ''' <summary>
    ''' Sets Plan1 to Plan4 visible when the matching field xPrf1 to xPrf4 of the first FPlan row
    ''' for the selected site is non-zero. It also sets Sw_Sin_Grupo_Libre_Acceso from the
    ''' free-access groups of the site chosen in CentralLibreAcceso.
    ''' </summary>
    Private Sub Cargar_Planes()
        'Cargamos los planes de la central seleccionada 
        Dim Conexion As New OleDbConnection(CONEXIONMDB)
        Dim Adaptador As New OleDbDataAdapter
        Dim DCadena As String
        Dim Datos_FPlan As New DataSet
        Dim Datos_FPassgroupEx As New DataSet
        Dim Adaptador_FPassgroupEx As New OleDbDataAdapter
        Dim gruposacceso As Double

        Conexion.Open()
        Try
        ' Valor is applied to the combo text before it is concatenated, so the WHERE clause
        ' compares xSite with a number.
        DCadena = "Select * from FPlan Where xSite = " & Valor(CentralPlan.Text)
        Adaptador = New OleDbDataAdapter(DCadena, Conexion)
        Datos_FPlan.Clear()
        Adaptador.SelectCommand.CommandText = DCadena
        Adaptador.Fill(Datos_FPlan)
        ' When the site has no FPlan row, the four plan controls keep whatever visibility they had
        ' before.
        If Datos_FPlan.Tables(0).Rows.Count <> 0 Then
            If Valor(Validar(Datos_FPlan.Tables(0).Rows(0)("xPrf1"))) <> 0 Then
                Plan1.Visible = True
            Else
                Plan1.Visible = False
            End If
            If Valor(Validar(Datos_FPlan.Tables(0).Rows(0)("xPrf2"))) <> 0 Then
                Plan2.Visible = True
            Else
                Plan2.Visible = False
            End If
            If Valor(Validar(Datos_FPlan.Tables(0).Rows(0)("xPrf3"))) <> 0 Then
                Plan3.Visible = True
            Else
                Plan3.Visible = False
            End If
            If Valor(Validar(Datos_FPlan.Tables(0).Rows(0)("xPrf4"))) <> 0 Then
                Plan4.Visible = True
            Else
                Plan4.Visible = False
            End If
        End If

        ' The flag is reset first and set again only when the site has no FPassGroupEx row or its
        ' xGroup1 is 0. TimerParpadeo_Tick reads this flag to hide PicLibreAcceso.
        Sw_Sin_Grupo_Libre_Acceso = False
        gruposacceso = 0
        DCadena = "Select * from FPassGroupEx Where xSite = " & Valor(CentralLibreAcceso.Text)
        Adaptador_FPassgroupEx = New OleDbDataAdapter(DCadena, Conexion)
        Datos_FPassgroupEx.Clear()
        Adaptador_FPassgroupEx.SelectCommand.CommandText = DCadena
        Adaptador_FPassgroupEx.Fill(Datos_FPassgroupEx)
        If Datos_FPassgroupEx.Tables(0).Rows.Count <> 0 Then
            gruposacceso = Valor(Validar(Datos_FPassgroupEx.Tables(0).Rows(0)("xGroup1")))
        End If
        If gruposacceso = 0 Then
            Sw_Sin_Grupo_Libre_Acceso = True
        End If
        Finally
            ' The connection is closed even when a query throws. The exception itself still goes
            ' on to the calling event handler.
            Conexion.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. Iniciar_Parpadeos stops the blink timer and hides the indicators,
    ''' Cargar_Planes recomputes plan visibility and the free-access flag, and only then does
    ''' Leer_Planes_Y_Libre_Acceso run.
    ''' </summary>
    Private Sub CentralPlan_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles CentralPlan.SelectedIndexChanged


        Iniciar_Parpadeos()

        Cargar_Planes()

        Leer_Planes_Y_Libre_Acceso()
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' The timer is disabled while the tick body runs and enabled again at the end, so the next
    ''' tick is measured from the end of this one.
    ''' </summary>
    Private Sub TimerParpadeo_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerParpadeo.Tick
        TimerParpadeo.Enabled = False

        ' PicLibreAcceso is shown only when the selected site has a non-zero free-access group, as
        ' decided by Cargar_Planes.
        If Sw_Sin_Grupo_Libre_Acceso = True Then
            PicLibreAcceso.Visible = False
        Else
            PicLibreAcceso.Visible = True
        End If

        ' When the list holds exactly one entry, the green square stops blinking and stays hidden.
        ' The red square follows the same rule for CentralLibreAcceso.
        If CentralPlan.Items.Count = 1 Then
            Sw_Cuadro_Verde_Parpadeando = False
            CuadroVerde.Visible = False
        End If
        If CentralLibreAcceso.Items.Count = 1 Then
            Sw_Cuadro_Rojo_Parpadeando = False
            CuadroRojo.Visible = False
        End If

        ' Parpadeo_ON flips on every tick, so a blinking square is visible on one tick and hidden
        ' on the next. With a 500 ms interval, for example, it stays on for half a second and off
        ' for half a second.
        Parpadeo_ON = Not Parpadeo_ON

        ' Each button flagged by its Sw_Button*_Parpadeando switch is made visible on every tick
        ' and is never hidden here, so the buttons stay visible rather than alternating.
        If Sw_Button1_Parpadeando = True Then
            Button1.Visible = True
        End If
        If Sw_Button2_Parpadeando = True Then
            Button2.Visible = True
        End If
        If Sw_Button3_Parpadeando = True Then
            Button3.Visible = True
        End If
        If Sw_Button4_Parpadeando = True Then
            Button4.Visible = True
        End If
        If Sw_Cuadro_Verde_Parpadeando = True Then
            CuadroVerde.Visible = Parpadeo_ON
        End If
        If Sw_Cuadro_Rojo_Parpadeando = True Then
            CuadroRojo.Visible = Parpadeo_ON
        End If

        TimerParpadeo.Enabled = True
    End Sub

    Private Sub CentralLibreAcceso_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CentralLibreAcceso.SelectedIndexChanged

        Iniciar_Parpadeos()

        Cargar_Planes()

        Leer_Planes_Y_Libre_Acceso()

    End Sub

    ''' <summary>
    ''' Puts the indicators into their starting state: the timer is stopped, both squares and all
    ''' four buttons are hidden, and the free-access picture is blanked. Nothing in this routine or
    ''' in the two selection handlers re-enables TimerParpadeo afterwards.
    ''' </summary>
    Private Sub Iniciar_Parpadeos()
        TimerParpadeo.Enabled = False

        CuadroRojo.Visible = False
        CuadroVerde.Visible = False
        Button1.Visible = False
        Button2.Visible = False
        Button3.Visible = False
        Button4.Visible = False
        ' Parpadeo_ON starts as False, so the first tick after the timer is restarted turns a
        ' blinking square on.
        Parpadeo_ON = False

        ' The free-access picture takes the image of PictureVacio, which clears the previous
        ' site's state until the indicator is set again.
        PicLibreAcceso.Image = PictureVacio.Image
    End Sub
End Class
