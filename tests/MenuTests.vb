Imports System.Data
Imports System.Reflection

''' <summary>
''' Menu jobs that work on the database and on files: settings, operators, deletions,
''' imports, configuration copies, the database rebuild, recorders, doors and the movements viewer,
''' each opened as the main window's menu opens it. Jobs that run Ctrl001 run in a process of their
''' own (En_Proceso); the others open their form here on the database the start leaves.
''' </summary>
Public Class MenuTests

    ''' <summary>What a double-click on the menu node of that code runs.</summary>
    Private Shared Sub Lanzar(ByVal Principal As LorviVel.Ctrl001, ByVal Codigo As String)
        GetType(LorviVel.Ctrl001).GetMethod("Lanzador", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Principal, {Codigo})
    End Sub

    Private Shared Function Codigos(ByVal Principal As LorviVel.Ctrl001) As List(Of String)
        Return Nodos(Principal.Tvw1.Nodes).Select(Function(N) CStr(N.Tag)).ToList()
    End Function

    Private Shared Sub Pulsar(ByVal Formulario As Form, ByVal Boton As String)
        DirectCast(Hallar(Formulario, Boton), Button).PerformClick()
    End Sub

    ''' <summary>Shows a file form (Ctrl023, Ctrl024, Ctrl059), types the file's name and presses Command1.</summary>
    Private Shared Sub Con_Archivo(ByVal Formulario As Form, ByVal Archivo As String)
        Using Formulario
            Formulario.Show()
            Application.DoEvents()
            Hallar(Formulario, "TextBox1").Text = Archivo
            Pulsar(Formulario, "Command1")
        End Using
    End Sub

    ' MUG: Ctrl005 saves language, intervals, link type and plates; Cargar_Parametros reads them
    ' back, the menu gains the plate rows (MCM, MIS) with every node's text in the new language,
    ' and the form shows the saved values again.
    <Fact>
    Public Sub MUG_Ctrl005_saves_the_settings_that_Cargar_Parametros_and_the_menu_read_back()
        Nueva_Carpeta()
        En_Proceso("Tests.MenuTests.Configuracion_General")
    End Sub

    Public Shared Sub Configuracion_General()
        Dim Principal As LorviVel.Ctrl001 = InicioTests.Arrancar("000")
        Assert.DoesNotContain("MCM", Codigos(Principal))
        Using Guia As New Conductor(Function(F)
                                        If Not TypeOf F Is LorviVel.Ctrl005 Then Return False
                                        DirectCast(Hallar(F, "ComboBox1"), ComboBox).SelectedIndex = 0
                                        Hallar(F, "TextBox2").Text = "15"
                                        Hallar(F, "TextBox3").Text = "40000"
                                        Hallar(F, "TextBox4").Text = "30"
                                        DirectCast(Hallar(F, "RadioButton2"), RadioButton).Checked = True
                                        DirectCast(Hallar(F, "chkMatriculas"), CheckBox).Checked = True
                                        Pulsar(F, "Command3")
                                        Return True
                                    End Function)
            Lanzar(Principal, "MUG")
        End Using
        Assert.Equal(1, LorviVel.LorviVel.PARAMETRO_IDIOMA)
        Assert.Equal(15.0, LorviVel.LorviVel.SEGUNDOS_REFRESCO_GRID)
        Assert.Equal(32000.0, LorviVel.LorviVel.SEGUNDOS_ACTUALIZACION_CENTRAL)
        Assert.Equal("IP", LorviVel.LorviVel.TIPO_CONEXION)
        Assert.True(LorviVel.LorviVel.SW_MATRICULAS)
        Assert.Contains("MCM", Codigos(Principal))
        Assert.Contains("MIS", Codigos(Principal))
        Assert.DoesNotContain("", Nodos(Principal.Tvw1.Nodes).Select(Function(N) N.Text))
        Dim Leido As String = ""
        Using Guia As New Conductor(Function(F)
                                        If Not TypeOf F Is LorviVel.Ctrl005 Then Return False
                                        Leido = DirectCast(Hallar(F, "ComboBox1"), ComboBox).SelectedIndex & " " & Hallar(F, "TextBox4").Text & " " &
                                            DirectCast(Hallar(F, "RadioButton2"), RadioButton).Checked & " " & DirectCast(Hallar(F, "chkMatriculas"), CheckBox).Checked
                                        F.Close()
                                        Return True
                                    End Function)
            Call New LorviVel.Ctrl005().ShowDialog()
        End Using
        Assert.Equal("0 30 True True", Leido)
        Principal.Close()
    End Sub

    ' MUU: an account typed into Ctrl004's third column (level 2) logs in at the next start, and
    ' its menu lacks what Crea_Menu hides from level 2; the accounts left unused don't take an
    ' empty code.
    <Fact>
    Public Sub MUU_a_new_level_2_operator_logs_in_with_the_level_2_menu()
        Nueva_Carpeta()
        En_Proceso("Tests.MenuTests.Alta_Operador")
        En_Proceso("Tests.MenuTests.Entrada_Operador")
    End Sub

    Public Shared Sub Alta_Operador()
        Dim Principal As LorviVel.Ctrl001 = InicioTests.Arrancar("000")
        Using Guia As New Conductor(Function(F)
                                        If Not TypeOf F Is LorviVel.Ctrl004 Then Return False
                                        Hallar(F, "TextBox41").Text = "eva2"
                                        Hallar(F, "TextBox42").Text = "Eva"
                                        Pulsar(F, "Command3")
                                        Return True
                                    End Function)
            Lanzar(Principal, "MUU")
        End Using
        Principal.Close()
    End Sub

    Public Shared Sub Entrada_Operador()
        Dim Principal As LorviVel.Ctrl001 = InicioTests.Arrancar("", "EVA2")
        Assert.Contains(LorviVel.LorviVel.Mensaje("Ctrl002", 1), InicioTests.Mensajes)
        Assert.Equal("M301", LorviVel.LorviVel.Usuario_Aplicacion)
        Assert.Contains("MTR", Codigos(Principal))
        For Each Oculto As String In {"MUU", "MUG", "MAU", "MUB", "MCE"}
            Assert.DoesNotContain(Oculto, Codigos(Principal))
        Next
        Principal.Close()
    End Sub

    ' MUD: Ctrl058 deletes only the visitor cards (2000-2599) of the chosen days; with other
    ' movements left, the sites' read pointers stay.
    <Fact>
    Public Sub MUD_Ctrl058_deletes_the_visitor_movements_of_the_chosen_days()
        Preparar_Base()
        Ejecutar("DatsysNet.mdb", "Update FSites set xPointer = 5")
        For Each Movimiento In {(2100, "2024-03-05 08:00:00"), (7, "2024-03-05 09:00:00"), (2100, "2024-03-07 10:00:00")}
            Ejecutar("DatsysNet.mdb", "Insert into FMvtos (xSite, xDate, xTag, xDoor, xLine, xType) values (1, '" & Movimiento.Item2 & "', " & Movimiento.Item1 & ", 1, 1, 0)")
        Next
        Using Borrar As New LorviVel.Ctrl058
            Borrar.Show()
            Application.DoEvents()
            DirectCast(Hallar(Borrar, "DateTimePicker1"), DateTimePicker).Value = New Date(2024, 3, 5)
            DirectCast(Hallar(Borrar, "DateTimePicker2"), DateTimePicker).Value = New Date(2024, 3, 6)
            Using Operador As New Conductor()
                Pulsar(Borrar, "Command3")
            End Using
        End Using
        Dim Quedan = Tabla("DatsysNet.mdb", "Select xTag from FMvtos order by xDate").Rows.Cast(Of DataRow)().Select(Function(r) CDbl(r!xTag))
        Assert.Equal({7.0, 2100.0}, Quedan)
        Assert.Equal(5.0, CDbl(Tabla("DatsysNet.mdb", "Select xPointer from FSites").Rows(0)!xPointer))
    End Sub

    ' MUS: Ctrl059 refuses a file with a line of three fields, saving nothing, then imports each
    ' line of a good one (blank lines skipped) as a cardholder.
    <Fact>
    Public Sub MUS_Ctrl059_refuses_a_malformed_file_and_imports_a_good_one()
        Preparar_Base()
        File.WriteAllText("mal.txt", """12"",""Jose Perez"",""12AB"",""3""" & vbCrLf & """13"",""Ana"",""1""" & vbCrLf)
        File.WriteAllText("bien.txt", """12"",""Jose Perez"",""12AB"",""3""" & vbCrLf & vbCrLf & """13"",""Ana"","""",""1""" & vbCrLf)
        Dim Tras_Mal As Integer
        Using Operador As New Conductor()
            For Each Archivo As String In {"mal.txt", "bien.txt"}
                Con_Archivo(New LorviVel.Ctrl059, Archivo)
                If Archivo = "mal.txt" Then Tras_Mal = Tabla("DatsysNet.mdb", "Select * from FTag").Rows.Count
            Next
            Assert.Equal({LorviVel.LorviVel.Mensaje("Ctrl059", 101), LorviVel.LorviVel.Mensaje("Ctrl059", 3)}, Operador.Mensajes)
        End Using
        Assert.Equal(0, Tras_Mal)
        Dim Titulares = Tabla("DatsysNet.mdb", "Select xTag, xName, xID, xGroups from FTag order by xTag").Rows.Cast(Of DataRow)().
            Select(Function(r) CDbl(r!xTag) & " " & CStr(r!xName) & " " & CStr(r!xID) & " " & CDbl(r!xGroups))
        Assert.Equal({"12 Jose Perez 12ABFFFF 3", "13 Ana FFFFFFFF 1"}, Titulares)
    End Sub

    ' MAG and MAR: Ctrl023 refuses to export onto the working database, named alone or by the full
    ' path its dialog gives, then copies the configuration tables into a new .mdb; Ctrl024 refuses
    ' the working database as its source and puts that copy back over the tables changed since.
    <Fact>
    Public Sub MAG_MAR_Ctrl023_exports_the_configuration_and_Ctrl024_imports_it_back()
        Preparar_Base()
        Ejecutar("DatsysNet.mdb", "Insert into FTag (xTag, xName) values (12, 'Jose')")
        Ejecutar("DatsysNet.mdb", "Update FConfig set xText1 = 'Acme' where xCode = 3")
        Using Operador As New Conductor()
            For Each Destino As String In {"DatsysNet.mdb", System.IO.Path.GetFullPath("DatsysNet.mdb"), "copia.mdb"}
                Con_Archivo(New LorviVel.Ctrl023, Destino)
            Next
            Assert.Equal("Jose", CStr(Tabla("copia.mdb", "Select xName from FTag").Rows(0)!xName))
            Con_Archivo(New LorviVel.Ctrl024, System.IO.Path.GetFullPath("DatsysNet.mdb"))
            Assert.Equal("Jose", CStr(Tabla("DatsysNet.mdb", "Select xName from FTag").Rows(0)!xName))
            Ejecutar("DatsysNet.mdb", "Delete from FTag")
            Ejecutar("DatsysNet.mdb", "Update FConfig set xText1 = 'Otra' where xCode = 3")
            Con_Archivo(New LorviVel.Ctrl024, "copia.mdb")
            Assert.Equal({LorviVel.LorviVel.Mensaje("Ctrl023", 25), LorviVel.LorviVel.Mensaje("Ctrl023", 25), LorviVel.LorviVel.Mensaje("Ctrl023", 24), LorviVel.LorviVel.Mensaje("Ctrl024", 3)}, Operador.Mensajes)
        End Using
        Assert.Equal("Jose", CStr(Tabla("DatsysNet.mdb", "Select xName from FTag where xTag = 12").Rows(0)!xName))
        Assert.Equal("Acme", CStr(Tabla("DatsysNet.mdb", "Select xText1 from FConfig where xCode = 3").Rows(0)!xText1))
    End Sub

    ' MUR: the rebuild (Crear_Bd, Añadir_Campos) puts back a dropped table with its key and a
    ' dropped column, keeping the rows. In its own process: Añadir_Campos ends the program on an
    ' unexpected error.
    <Fact>
    Public Sub MUR_rebuild_restores_a_missing_table_and_column_keeping_the_data()
        Nueva_Carpeta()
        En_Proceso("Tests.MenuTests.Reconstruir")
    End Sub

    Public Shared Sub Reconstruir()
        Dim Principal As LorviVel.Ctrl001 = InicioTests.Arrancar("000")
        Ejecutar("DatsysNet.mdb", "Insert into FTag (xTag, xName) values (12, 'Jose')")
        Ejecutar("DatsysNet.mdb", "Drop table FVidWriter")
        Ejecutar("DatsysNet.mdb", "Alter table FTag drop column xPlate")
        Using Operador As New Conductor()
            Lanzar(Principal, "MUR")
            Assert.Equal(LorviVel.LorviVel.Mensaje("Archivos", 1), Operador.Mensajes.Single())
        End Using
        Assert.Equal(1, Tabla("DatsysNet.mdb", "PRAGMA table_info(FVidWriter)").Select("name = 'xNb' and pk = 1").Length)
        Assert.Equal(1, Tabla("DatsysNet.mdb", "PRAGMA table_info(FTag)").Select("name = 'xPlate'").Length)
        Assert.Equal("Jose", CStr(Tabla("DatsysNet.mdb", "Select xName from FTag where xTag = 12").Rows(0)!xName))
        Principal.Close()
    End Sub

    ' MAW: a recorder typed into Ctrl070's grid is saved to FVidWriter and shown again on reload.
    <Fact>
    Public Sub MAW_Ctrl070_saves_a_recorder()
        Preparar_Base()
        Using Operador As New Conductor() With {.Respuesta = DialogResult.Yes}
            Using Grabadores As New LorviVel.Ctrl070
                Grabadores.Show()
                Application.DoEvents()
                Dim Rejilla As DataGridView = Hallar(Grabadores, "DataGrid1")
                Dim Valores As String() = {"127.0.0.1", "8000", "admin", "1234", "8080", "02 - ACVISION NVR32U"}
                For Columna As Integer = 1 To 6
                    Rejilla(Columna, 0).Value = Valores(Columna - 1)
                Next
                Pulsar(Grabadores, "Command3")
                Assert.Equal("02 - ACVISION NVR32U", CStr(Rejilla(6, 0).Value))
            End Using
        End Using
        Dim Fila As DataRow = Tabla("DatsysNet.mdb", "Select * from FVidWriter").Rows.Cast(Of DataRow)().Single()
        Assert.Equal("1 127.0.0.1 8000 admin 1234 8080 2", CDbl(Fila!xNb) & " " & String.Join(" ", {"xIP", "xPort", "xUser", "xPassWord", "xPortHttp", "xType"}.Select(Function(c) CStr(Fila(c)))))
    End Sub

    ' MAP: Ctrl008 shows the door record of site 1 door 1 and saves its description, recorder,
    ' camera and video seconds.
    <Fact>
    Public Sub MAP_Ctrl008_saves_the_door_record()
        Preparar_Base()
        Ejecutar("DatsysNet.mdb", "Insert into FVidWriter (xNb, xIP, xPort, xType) values (1, '127.0.0.1', '8000', '2')")
        Ejecutar("DatsysNet.mdb", "Insert into FDoor (xSite, xDoor, xDescription, xType, xProtection, xIO, xZone) values (1, 1, 'Puerta 1', '001', '010', 'E', 0)")
        Using Operador As New Conductor() With {.Respuesta = DialogResult.Yes}
            Using Puertas As New LorviVel.Ctrl008
                Puertas.Show()
                Application.DoEvents()
                Assert.Equal("Puerta 1", Hallar(Puertas, "TextBox2").Text)
                Hallar(Puertas, "TextBox2").Text = "Entrada principal"
                DirectCast(Hallar(Puertas, "ComboBox3"), ComboBox).SelectedIndex = 1
                Hallar(Puertas, "TextBox4").Text = "3"
                Hallar(Puertas, "TextBox1").Text = "2"
                Hallar(Puertas, "TextBox3").Text = "5"
                Pulsar(Puertas, "btnAceptar")
            End Using
        End Using
        Dim Puerta As DataRow = Tabla("DatsysNet.mdb", "Select * from FDoor where xSite = 1 and xDoor = 1").Rows(0)
        Assert.Equal("Entrada principal 1 3 2 5", CStr(Puerta!xDescription) & " " & String.Join(" ", {"xWriter", "xCameraNb", "xSgPre", "xSgPost"}.Select(Function(c) CDbl(Puerta(c)))))
    End Sub

    ' MTR: Ctrl018 lists the movements the filters select, appends newer ones on its timer, shows
    ' the cardholder of a row, and saves the pop-up and sound settings in FConfig 50 (a new
    ' installation's shows the photo for 5 seconds).
    <Fact>
    Public Sub MTR_Ctrl018_searches_refreshes_shows_the_cardholder_and_saves_the_pop_up_settings()
        Nueva_Carpeta()
        En_Proceso("Tests.MenuTests.Visor_Movimientos")
    End Sub

    Public Shared Sub Visor_Movimientos()
        Preparar_Base()
        Ejecutar("DatsysNet.mdb", "Update FConfig set xVal1 = 1 where xCode = 3")
        LorviVel.LorviVel.Cargar_Parametros()
        Ejecutar("DatsysNet.mdb", "Insert into FTag (xTag, xName, xID, xGroups) values (12, 'Jose', '12ABFFFF', 3), (13, 'Ana', 'FFFFFFFF', 1)")
        Dim Movimiento = Sub(Tag As Integer, Fecha As Date, Linea As Integer) Ejecutar("DatsysNet.mdb",
            "Insert into FMvtos (xSite, xDate, xTag, xDoor, xLine, xType) values (1, '" & Format(Fecha, "yyyy-MM-dd HH:mm:ss") & "', " & Tag & ", 1, " & Linea & ", 0)")
        Movimiento(13, Now.AddMonths(-2), 1)
        Movimiento(12, Now.AddDays(-1), 2)
        Movimiento(13, Now.AddDays(-1).AddHours(1), 3)
        Using Operador As New Conductor()
            Using Visor As New LorviVel.Ctrl018
                Visor.Show()
                Application.DoEvents()
                Dim Rejilla As DataGridView = Hallar(Visor, "DataGrid1")
                Dim Tag = Function(Fila As Integer) "" & Rejilla(1, Fila).Value
                For Each Filtro As String In {"Combobox1", "ComboBox2"}
                    Dim Lista As ComboBox = Hallar(Visor, Filtro)
                    Lista.SelectedIndex = Lista.Items.IndexOf("13 - Ana")
                Next
                Pulsar(Visor, "Command3")
                Assert.Equal({"13", ""}, {Tag(0), Tag(1)})
                Movimiento(12, Now, 4)
                Movimiento(13, Now, 5)
                Assert.True(Esperar(Function() Tag(1) = "13", 10), "Timer1 appends the newer movement")
                Assert.Equal("", Tag(2))
                Rejilla.CurrentCell = Rejilla(8, 0)
                GetType(Control).GetMethod("OnMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Rejilla, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
                Assert.True(Hallar(Visor, "Panel1").Visible)
                Assert.EndsWith("Ana", Hallar(Visor, "Label12").Text)
                Pulsar(Visor, "Button4")
                Assert.Equal(5, DirectCast(Hallar(Visor, "ComboBox9"), ComboBox).SelectedIndex)
                DirectCast(Hallar(Visor, "ComboBox9"), ComboBox).SelectedIndex = 7
                Hallar(Visor, "TextBox1").Text = "C:\LANRAREX\ok.wav"
                DirectCast(Hallar(Visor, "chkVideoVisible"), CheckBox).Checked = True
                Pulsar(Visor, "btnAceptar")
            End Using
        End Using
        Dim Ajustes As DataRow = Tabla("DatsysNet.mdb", "Select * from FConfig where xCode = 50").Rows(0)
        Assert.Equal("7 C:\LANRAREX\ok.wav N S", CDbl(Ajustes!xVal1) & " " & CStr(Ajustes!xText1) & " " & CStr(Ajustes!xText2) & " " & CStr(Ajustes!xText14))
    End Sub

End Class
