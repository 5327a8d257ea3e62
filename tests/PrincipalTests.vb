Imports LorviVel
Imports LorviVel.LorviVel
Imports LorviVel.LorviVelF

''' <summary>
''' The main window's panel jobs, export (MCE) and import (MCI), against the panel stand-in. The
''' folder, the database and the stand-in are made here; the main window runs in its own process
''' (En_Proceso), which inherits the folder.
''' </summary>
Public Class PrincipalTests

    ''' <summary>One 7-byte event record of the panel's log (see the protocol notes).</summary>
    Private Shared Function Registro(ByVal Fecha As Date, ByVal Tipo As Integer, ByVal Tag As Integer, ByVal Puerta As Integer) As String
        ' The nine fields are packed most significant first, in widths 7+4+5+5+6+5+4+12+8 = 56
        ' bits, exactly seven bytes. The second is stored halved, so only even seconds survive.
        ' PadLeft only pads, so each value must fit its width: year 2000-2127, tag up to 4095,
        ' door up to 255.
        Dim Bits As String = String.Concat({Fecha.Year - 2000, Fecha.Month, Fecha.Day, Fecha.Hour, Fecha.Minute, Fecha.Second \ 2, Tipo, Tag, Puerta}.
            Zip({7, 4, 5, 5, 6, 5, 4, 12, 8}, Function(N, Ancho) Convert.ToString(N, 2).PadLeft(Ancho, "0"c)))
        ' Each 8-character slice of the bit string becomes one character. For 2024-03-15 the year
        ' 24 gives 0011000, and the month 3 gives 0011, whose top bit completes the first byte:
        ' 00110000 = 48.
        Return String.Concat(Enumerable.Range(0, 7).Select(Function(I) Chr(Convert.ToInt32(Bits.Substring(8 * I, 8), 2))))
    End Function

    ''' <summary>Writes blocks to site 1's panel as the program does (Grabar_Bloque), then lets go of it.</summary>
    Private Shared Sub Grabar(ByVal Bloque As Integer, ByVal Datos As String)
        ' The connected flag is raised only for this write.
        SW_CONECTADO = True
        Grabar_Bloque(1, Bloque, Datos)
        SW_CONECTADO = False
        tcpClient01.Close()
    End Sub

    <Fact>
    Public Sub Connect_reads_the_panel_log_into_FMvtos_and_shows_the_panel_in_the_grid()
        Preparar_Base()
        Ejecutar(BASE_DATOS, "Update FConfig set xVal2 = 1 where xCode = 3")
        ' Pop-up on, with a display time of 0: LOG-EV1Pop ends at the first file, leaving them in Mvtos.
        Ejecutar(BASE_DATOS, "Update FConfig set xVal1 = 0, xText2 = 'S' where xCode = 50")
        ' Tomorrow at 10:00 falls on an even second, so halving loses nothing and the first
        ' record's time comes back exactly (checked below).
        Dim Manana As Date = Today.AddDays(1).AddHours(10)
        Using Central As New CentralSimulada
            ' Two records of 7 bytes each, plus 50 bytes of &HFA, fill the 64-byte log block.
            Grabar(512, Registro(Manana, 1, 25, 3) & Registro(Manana.AddMinutes(1), 2, 40, 4) & New String(Chr(&HFA), 50))
            En_Proceso("Tests.PrincipalTests.Conectar_Y_Desconectar")
        End Using
        Dim Filas As DataTable = Tabla(BASE_DATOS, "Select xDate, xTag, xDoor, xType from FMvtos order by xDate")
        ' Records are written as type, tag, door and read back as tag, door, type: (1, 25, 3)
        ' shows as "25 3 1".
        Assert.Equal({"25 3 1", "40 4 2"}, Filas.Rows.Cast(Of DataRow).Select(Function(F) F(1) & " " & F(2) & " " & F(3)))
        Assert.Equal(Manana, CDate(Filas.Rows(0)(0)))
        ' After the two records are read, site 1's pointer stands at 2.
        Assert.Equal(2.0, Tabla(BASE_DATOS, "Select xPointer from FSites where xSite = 1").Rows(0)(0))
        ' There is one event file per movement, and each holds its tag. With a display time of 0
        ' the pop-up ends at the first file, so both files remain in Mvtos.
        Assert.Equal({"Tag=Tag: 25", "Tag=Tag: 40"}, Directory.GetFiles("Mvtos", "*.Jalnotor").OrderBy(Function(F) F).
            Select(Function(F) File.ReadAllLines(F).Single(Function(L) L.StartsWith("Tag="))))
    End Sub

    Public Shared Sub Conectar_Y_Desconectar()
        Dim Principal As Ctrl001 = InicioTests.Arrancar("000")
        Using Guia As New Conductor
            Principal.btnConectar.PerformClick()
            ' If the wait fails, the assertion message lists the message boxes the Conductor
            ' answered.
            Assert.True(Esperar(Function() Tabla(BASE_DATOS, "Select * from FMvtos").Rows.Count = 2, 30), String.Join(" | ", Guia.Mensajes))
            ' Row 0, column 1 of the grid starts with today's date in dd/MM/yy form after the
            ' connection.
            Assert.Equal(Now.ToString("dd/MM/yy"), CStr(Principal.DataGrid1(1, 0).Value).Substring(0, 8))
            Assert.Equal(Mensaje("Ctrl001", 502), Principal.DataGrid1(2, 0).Value)
            Assert.True(Esperar(Function() Principal.sts1.Panels(3).Text = Mensaje("Ctrl001", 33)))
            ' A second click on the same button disconnects. The flag drops and the grid cell is
            ' emptied.
            Principal.btnConectar.PerformClick()
            Assert.False(SW_CONECTADO)
            Assert.Equal("", Principal.DataGrid1(1, 0).Value)
            ' The whole connect/disconnect cycle raised no message box.
            Assert.Empty(Guia.Mensajes)
        End Using
        Principal.Close()
    End Sub

    ''' <summary>Shows the main window and connects (btnConectar), answering message boxes with Guia.</summary>
    Private Shared Function Conectar(ByVal Guia As Conductor) As Ctrl001
        Dim Principal As Ctrl001 = InicioTests.Arrancar("000")
        Principal.btnConectar.PerformClick()
        ' The flag is already set when PerformClick returns, so connecting completes within the
        ' click. Any messages that stopped it appear in the failure text.
        Assert.True(SW_CONECTADO, String.Join(" | ", Guia.Mensajes))
        Return Principal
    End Function

    <Fact>
    Public Sub Site_grid_right_click_sets_the_panel_access_mode()
        Preparar_Base()
        Using Central As New CentralSimulada
            En_Proceso("Tests.PrincipalTests.Modo_Universal")
        End Using
    End Sub

    Public Shared Sub Modo_Universal()
        Using Guia As New Conductor
            Dim Principal As Ctrl001 = Conectar(Guia)
            ' OnMouseDown is protected, so it is invoked by reflection to simulate a right button
            ' press at (20, 30) on the site grid.
            GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(Principal.DataGrid1, {New MouseEventArgs(MouseButtons.Right, 1, 20, 30, 0)})
            Assert.True(Principal.Mnu.Visible)
            ' With the site connected, M1 is disabled and M2 is the entry chosen.
            Assert.False(Principal.M1.Enabled)
            Principal.M2.PerformClick()
            Principal.Mnu.Close()
            Dim Bloque As String = ""
            ' Byte 42 of block 6, read back from the panel, holds 1 after M2.
            Leer_Bloque(1, 6, Bloque)
            Assert.Equal(1, Asc(Bloque(42)))
            ' The site row's status column now shows the mode's message.
            Assert.Equal(Mensaje("Ctrl001", 504), Principal.DataGrid1(2, 0).Value)
            Assert.Empty(Guia.Mensajes)
            Principal.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Plan_and_free_access_panels_show_the_site_plans_and_the_panel_relay_state()
        Preparar_Base()
        ' Site 1 gets plan profile 3 in its first slot and free-access group 2.
        Ejecutar(BASE_DATOS, "Insert into FPlan (xSite, xPrf1, xPrf2, xPrf3, xPrf4) values (1, 3, 0, 0, 0)")
        Ejecutar(BASE_DATOS, "Insert into FPassGroupEx (xSite, xGroup1) values (1, 2)")
        Using Central As New CentralSimulada
            ' Block 5: the firmware (bytes 34-37) and the plan flags, plan 1 and the free-access group on.
            Grabar(5, New String(Chr(0), 34) & Chr(&H12) & Chr(6) & Chr(&H13) & Chr(1) & Chr(&H11) & New String(Chr(0), 25))
            En_Proceso("Tests.PrincipalTests.Planes_Y_Libre_Acceso")
        End Using
    End Sub

    Public Shared Sub Planes_Y_Libre_Acceso()
        Using Guia As New Conductor
            Dim Principal As Ctrl001 = Conectar(Guia)
            ' Only the first of the four plan indicators is visible, matching the single plan set
            ' on the panel.
            Assert.Equal({True, False, False, False}, {Principal.Plan1.Visible, Principal.Plan2.Visible, Principal.Plan3.Visible, Principal.Plan4.Visible})
            Assert.True(Esperar(Function() Principal.Button1.Visible))
            Assert.False(Principal.Button2.Visible Or Principal.ButtonG1.Visible)
            ' The free-access picture shares the green picture's Image object, which shows the
            ' relay state read from the panel.
            Assert.Same(Principal.PictureVerde.Image, Principal.PicLibreAcceso.Image)
            Assert.True(Principal.PicLibreAcceso.Visible)
            Assert.Empty(Guia.Mensajes)
            Principal.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Notes_box_shows_the_company_notes_and_exit_saves_them_and_cleans_up()
        Preparar_Base()
        ' The two parts show joined as "Llamar altécnico", with the space between them gone.
        Ejecutar(BASE_DATOS, "Update FConfig set xText11 = 'Llamar al' , xText12 = ' técnico' where xCode = 3")
        En_Proceso("Tests.PrincipalTests.Notas_Y_Salir")
        Dim Notas As DataRow = Tabla(BASE_DATOS, "Select xText11, xText12, xText13, xText14 from FConfig where xCode = 3").Rows(0)
        ' The 250 typed characters come back as 200 in xText11 and 50 in xText12, with xText13 and
        ' xText14 left blank.
        Assert.Equal({New String("a"c, 200), New String("b"c, 50), "", ""}, Notas.ItemArray.Select(Function(T) Trim(CStr(T))))
        ' Exiting closed an FAccess entry for user M101 whose end date is not before its start
        ' date.
        Assert.Equal(1, Tabla(BASE_DATOS, "Select * from FAccess where XUsr = 'M101' and XDateF >= XDateI").Rows.Count)
        Assert.False(File.Exists("C:/LANRAREX/Temp/informe.pdf"))
    End Sub

    Public Shared Sub Notas_Y_Salir()
        ' A file is placed in the Temp folder before start, and the check after exit shows it
        ' removed.
        File.WriteAllText("C:/LANRAREX/Temp/informe.pdf", "")
        Dim Principal As Ctrl001 = InicioTests.Arrancar("000")
        Assert.True(Principal.TextBox1.Visible)
        Assert.Equal("Llamar altécnico", Principal.TextBox1.Text)
        Principal.TextBox1.Text = New String("a"c, 200) & New String("b"c, 50)
        ' A left button press on picSalir runs the exit path. The form is disposed by the time the
        ' call returns.
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(Principal.picSalir, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
        Assert.True(Principal.IsDisposed)
    End Sub

    <Fact>
    Public Sub A_site_whose_codes_do_not_match_its_panel_gets_the_panel_error_and_stays_disconnected()
        Preparar_Base()
        Using Central As New CentralSimulada("87654321")
            En_Proceso("Tests.PrincipalTests.Codigos_Erroneos")
        End Using
    End Sub

    Public Shared Sub Codigos_Erroneos()
        Using Guia As New Conductor
            Dim Principal As Ctrl001 = InicioTests.Arrancar("000")
            Principal.btnConectar.PerformClick()
            ' The Ctrl032 message 52 is the only message box raised, and the connection flag stays
            ' down.
            Assert.Equal({Mensaje("Ctrl032", 52)}, Guia.Mensajes)
            Assert.False(SW_CONECTADO)
            Assert.Equal(Mensaje("Ctrl032", 201) & "...", Principal.btnConectar.Text)
            Principal.Close()
        End Using
    End Sub

    ''' <summary>Schedule 1 of site 1: days Monday-Friday, 08:30-13:45 and 15:00-19:00.</summary>
    Private Const HORARIO_1 As String = "xHourI1 = 830, xHourF1 = 1345, xHourI2 = 1500, xHourF2 = 1900, xDayOk = '1111100'"
    ''' <summary>The same schedule as the panel holds it: bytes 0-8 of block 0.</summary>
    Private Shared ReadOnly BLOQUE_HORARIO_1 As Integer() = {&HF8, &H8, &H30, &H13, &H45, &H15, 0, &H19, 0}
    ''' <summary>Card 1: its code (block 152, bytes 0-3), relay flags 10 and group 5 (block 340, byte 0).</summary>
    Private Shared ReadOnly TARJETA_1 As Integer() = {&HA1, &HB2, &HC3, &HD4, &H85}

    ''' <summary>The first bytes of a panel block, read as the program reads them.</summary>
    Private Shared Function Bytes_Central(ByVal Numero As Integer, ByVal Cuantos As Integer) As IEnumerable(Of Integer)
        Dim Bloque As String = ""
        Leer_Bloque(1, Numero, Bloque)
        ' Leer_Bloque fills Bloque by reference. Asc turns each character into its byte value, and
        ' ToList takes the values at once.
        Return Bloque.Take(Cuantos).Select(Function(C) Asc(C)).ToList()
    End Function

    <Fact>
    Public Sub Export_MCE_writes_the_database_to_the_panels()
        Preparar_Base()
        ' HORARIO_1 goes into site 1's H01 schedule rows.
        Ejecutar(BASE_DATOS, "Update FHour set " & HORARIO_1 & " where xSite = 1 and xHour like 'H01%'")
        ' Card 1's byte &H85 = 10000101 carries relay flags 10 in its top bits and group 5 in its
        ' low nibble.
        Ejecutar(BASE_DATOS, "Insert into FTag (xTag, xName, xId, xGroups, xActiveRelay) values (1, 'Ana', 'A1B2C3D4', 5, '10')")
        Using Central As New CentralSimulada
            En_Proceso("Tests.PrincipalTests.Exportar", 300)
        End Using
    End Sub

    ''' <summary>Opens the form as Lanzador does and presses Accept.</summary>
    Public Shared Sub Exportar()
        ' The callback presses Accept on Ctrl011 when it appears and reports it as handled.
        ' Without it, ShowDialog would not return.
        Using Guia As New Conductor(Function(F)
                                        If TypeOf F Is Ctrl011 Then CType(F, Ctrl011).Command1.PerformClick()
                                        Return TypeOf F Is Ctrl011
                                    End Function)
            Dim Principal As Ctrl001 = Conectar(Guia)
            Dim Exportacion As New Ctrl011
            Exportacion.ShowDialog()
            Assert.Equal({Mensaje("Ctrl011", 18)}, Guia.Mensajes)
            ' Times are stored as BCD, so 830 becomes &H08 &H30. &HF8 = 11111000 is the day string
            ' 1111100 followed by a 0 bit.
            Assert.Equal(BLOQUE_HORARIO_1, Bytes_Central(0, 9))
            Assert.Equal(TARJETA_1, Bytes_Central(152, 4).Concat(Bytes_Central(340, 1)))
            Principal.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Import_MCI_reads_the_panels_into_the_database()
        Preparar_Base()
        Using Central As New CentralSimulada
            ' Each block is preloaded with the exact bytes the export writes, padded to 64, so the
            ' import must map them back to the same rows.
            Grabar(0, String.Concat(BLOQUE_HORARIO_1.Select(Function(B) Chr(B))) & New String(Chr(0), 55))
            Grabar(152, String.Concat(TARJETA_1.Take(4).Select(Function(B) Chr(B))) & New String(Chr(0), 60))
            Grabar(340, Chr(TARJETA_1(4)) & New String(Chr(0), 63))
            En_Proceso("Tests.PrincipalTests.Importar", 300)
        End Using
        ' Character fields are padded, so they are trimmed before comparing.
        Assert.Equal({"A1B2C3D4", "5", "10"}, Tabla(BASE_DATOS, "Select xId, xGroups, xActiveRelay from FTag where xTag = 1").Rows(0).ItemArray.Select(Function(V) Trim(CStr(V))))
        Assert.Equal({830.0, 1345.0, 1500.0, 1900.0}, Tabla(BASE_DATOS, "Select xHourI1, xHourF1, xHourI2, xHourF2 from FHour where xSite = 1 and xHour like 'H01%'").Rows(0).ItemArray)
    End Sub

    Public Shared Sub Importar()
        Using Guia As New Conductor(Function(F)
                                        If TypeOf F Is Ctrl021 Then CType(F, Ctrl021).Command1.PerformClick()
                                        Return TypeOf F Is Ctrl021
                                    End Function)
            Dim Principal As Ctrl001 = Conectar(Guia)
            Dim Importacion As New Ctrl021
            Importacion.ShowDialog()
            Assert.Equal({Mensaje("Ctrl021", 18)}, Guia.Mensajes)
            Principal.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Unattended_E_exports_to_the_panels_and_I_imports_from_them_into_the_named_installation()
        Preparar_Base()
        ' The folder of an installation already started once, which made Log (the movements' trace).
        Directory.CreateDirectory("Log")
        Ejecutar(BASE_DATOS, "Update FHour set " & HORARIO_1 & " where xSite = 1 and xHour like 'H01%'")
        Using Central As New CentralSimulada
            ' "E" followed by the site code runs an unattended export to completion in a separate
            ' process.
            Desatendido("E" & CentralSimulada.CODIGO_SITIO)
            ' The flag is set here so this process can read the panel directly.
            SW_CONECTADO = True
            Assert.Equal(BLOQUE_HORARIO_1, Bytes_Central(0, 9))
            Grabar(512, Registro(Today.AddHours(9), 0, 7, 1) & New String(Chr(&HFA), 57))
            ' The schedule is zeroed before the database is copied. The 830 found in the copy
            ' afterwards can then only come from the panel.
            Ejecutar(BASE_DATOS, "Update FHour set xHourI1 = 0 where xSite = 1")
            ' The import names installation 1, the command line's "-site" form.
            Directory.CreateDirectory("Jalnotor+Data_1")
            File.Copy(BASE_DATOS, "Jalnotor+Data_1/DatsysNet.mdb")
            ' The "-1" suffix names installation 1, whose database is the copy in Jalnotor+Data_1.
            Desatendido("I" & CentralSimulada.CODIGO_SITIO & "-1")
        End Using
        Assert.Equal(830.0, Tabla("Jalnotor+Data_1/DatsysNet.mdb", "Select xHourI1 from FHour where xSite = 1 and xHour like 'H01%'").Rows(0)(0))
        ' Exactly one movement, tag 7, was imported into the named installation.
        Assert.Equal(7.0, Tabla("Jalnotor+Data_1/DatsysNet.mdb", "Select xTag from FMvtos").Rows.Cast(Of DataRow).Single()(0))
    End Sub

    ''' <summary>
    ''' Runs LorviVel.exe with that command line in the current folder, until it ends (this process
    ''' holds the display open, as En_Proceso does, so that Xvfb doesn't reset between the runs).
    ''' </summary>
    Private Shared Sub Desatendido(ByVal Linea As String)
        ' Touching the primary screen keeps this process holding the display open while the child
        ' runs.
        Dim Pantalla As Screen = Screen.PrimaryScreen
        Dim Inicio As New ProcessStartInfo("mono", Path.Combine(Carpeta_Run, "LorviVel.exe") & " " & Linea) With {.UseShellExecute = False}
        ' MONO_IOMAP=all makes Mono match paths regardless of case and separator.
        Inicio.EnvironmentVariables("MONO_IOMAP") = "all"
        Using P As Process = Process.Start(Inicio)
            ' The wait is capped at 300000 ms (five minutes). A run still going then is killed,
            ' and the assertion fails with its command line.
            Dim Terminado As Boolean = P.WaitForExit(300000)
            If Not Terminado Then P.Kill()
            Assert.True(Terminado, Linea)
        End Using
    End Sub

End Class
