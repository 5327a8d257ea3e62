Imports LorviVel
Imports LorviVel.LorviVel
Imports LorviVel.LorviVelF

''' <summary>
''' Issue 10: the menu editors that send their section to the panels (the stand-in of
''' CentralSimulada), each checked by the bytes the panel then holds, read back with Leer_Bloque as
''' the program reads them, and by the rows the database got. Each runs in its own process
''' (En_Proceso): the program keeps its panel connections in module fields.
''' </summary>
Public Class EditoresCentralTests

    ''' <summary>
    ''' Opens a menu form as Ctrl001.Lanzador does (New, ShowDialog), runs Accion on it once shown
    ''' and closes it. Accion is posted to the form's message loop, not run inside the Conductor's
    ''' tick, so that the message boxes it opens are answered (with Respuesta). Returns their texts.
    ''' </summary>
    Private Shared Function Abrir(Of T As {Form, New})(ByVal Accion As Action(Of T), Optional ByVal Respuesta As DialogResult = DialogResult.Yes) As List(Of String)
        Using Formulario As New T, Guia As New Conductor(Function(F) F Is Formulario AndAlso F.BeginInvoke(Sub()
                                                                                                              Accion(Formulario)
                                                                                                              Formulario.Close()
                                                                                                          End Sub) IsNot Nothing)
            Guia.Respuesta = Respuesta
            Formulario.ShowDialog()
            Return Guia.Mensajes
        End Using
    End Function

    ''' <summary>Cuantos bytes of block Numero of site 1 from Desde, as the panel holds them (Leer_Bloque).</summary>
    Private Shared Function Octetos(ByVal Numero As Integer, ByVal Desde As Integer, ByVal Cuantos As Integer) As Integer()
        Dim Datos As String = ""
        Leer_Bloque(1, Numero, Datos)
        Return Datos.Substring(Desde, Cuantos).Select(Function(C) Asc(C)).ToArray()
    End Function

    ''' <summary>
    ''' What the connect button leaves for Grabar_Multicentral: SW_CONECTADO, and site 1 with the
    ''' panel's date in the main window's site grid (the default instance, as the program's own).
    ''' </summary>
    Private Shared Sub Conectar()
        SW_CONECTADO = True
        With LorviVel.My.MyProject.Forms.Ctrl001.DataGrid1
            .Columns.Add("Sitio", "")
            .Columns.Add("Fecha", "")
            .Rows.Add(1, Leer_Fecha_Hora(1))
        End With
    End Sub

    <Fact>
    Public Sub MAH_copies_another_sites_schedules_and_sends_HORARIO()
        Nueva_Carpeta()
        En_Proceso("Tests.EditoresCentralTests.Horarios")
    End Sub

    Public Shared Sub Horarios()
        Preparar_Base()
        Using Panel As New CentralSimulada
            Ejecutar(BASE_DATOS, "Insert into FSites (xSite, xName) values (2, 'Norte')")
            Ejecutar(BASE_DATOS, "Insert into FHour values (2, 'H03Tarde', 0, 830, 1245, 1500, 1930, '1010100')")
            SW_CONECTADO = True
            Abrir(Of Ctrl073)(Sub(H)
                                  H.Button1.PerformClick()
                                  H.ComboBox1.SelectedIndex = 1
                                  H.btnAceptar.PerformClick()
                                  H.Command3.PerformClick()
                              End Sub)
            Dim Filas As DataTable = Tabla(BASE_DATOS, "Select * from FHour where xSite = 1 and xHour like 'H03%'")
            Assert.Equal("H03Tarde", CStr(Filas.Rows(0)("xHour")))
            Assert.Equal(830.0, CDbl(Filas.Rows(0)("xHourI1")))
            ' Schedule 3 at bytes 18-26: days 1010100 and a 0 bit, then the four times BCD.
            Assert.Equal({&HA8, &H8, &H30, &H12, &H45, &H15, &H0, &H19, &H30}, Octetos(0, 18, 9))
        End Using
    End Sub

    <Fact>
    Public Sub MAT_gives_an_input_a_tag_and_sends_RELENT()
        Nueva_Carpeta()
        En_Proceso("Tests.EditoresCentralTests.Entradas")
    End Sub

    Public Shared Sub Entradas()
        Preparar_Base()
        Using Panel As New CentralSimulada
            Ejecutar(BASE_DATOS, "Insert into FDoor (xSite, xDoor, xDescription, xType) values (1, 3, 'Garaje', '101')")
            Ejecutar(BASE_DATOS, "Insert into FTag (xTag, xName, xId) values (25, 'Ana', '0A1B2C3D')")
            Conectar()
            Abrir(Of Ctrl012)(Sub(E)
                                  E.Tvw.SelectedNode = E.Tvw.Nodes.Find("I01032", True)(0)
                                  E.ComboBox1.SelectedIndex = 25
                                  E.btnAceptar.PerformClick()
                              End Sub)
            Assert.Equal(1, Tabla(BASE_DATOS, "Select * from FInput where xSite = 1 and xDoor = 3 and xInput = 2 and xTag = 25").Rows.Count)
            ' Door 3, input 2: bytes 562-563 (block 8, offset 50), the tag's four digits BCD.
            Assert.Equal({0, &H25}, Octetos(8, 50, 2))
        End Using
    End Sub

    <Fact>
    Public Sub MAV_saves_a_visitor_and_its_counter_and_sends_VISITAS()
        Nueva_Carpeta()
        En_Proceso("Tests.EditoresCentralTests.Visitas")
    End Sub

    Public Shared Sub Visitas()
        Preparar_Base()
        Using Panel As New CentralSimulada
            SW_CONECTADO = True
            Abrir(Of Ctrl039)(Sub(V)
                                  ' Visitor 2003 (row 3): from, to, and the panel's access counter.
                                  For Each Celda In {"15/03/26", "08:30", "20/03/26", "18:00", "12"}.Select(Function(Texto, Columna) New With {Texto, Columna})
                                      V.DataGrid1.Item(Celda.Columna + 1, 3).Value = Celda.Texto
                                  Next
                                  V.Command3.PerformClick()
                              End Sub)
            Dim Fila As DataRow = Tabla(BASE_DATOS, "Select * from FVisitEx where xSite = 1 and xUsr = 2003").Rows(0)
            Assert.Equal({830.0, 1800.0}, {CDbl(Fila("xHour1")), CDbl(Fila("xHour2"))})
            ' Visitor 2003 at bytes 1304-1311 (block 20, offset 24): each date in 7 + 4 + 5 bits,
            ' each time BCD; its counter at block 436, offset 6, BCD.
            Assert.Equal({&H34, &H6F, &H8, &H30, &H34, &H74, &H18, &H0}, Octetos(20, 24, 8))
            Assert.Equal({&H0, &H12}, Octetos(436, 6, 2))
        End Using
    End Sub

    <Fact>
    Public Sub MAL_sets_the_free_access_group_and_sends_LIBRE()
        Nueva_Carpeta()
        En_Proceso("Tests.EditoresCentralTests.Libre_Acceso")
    End Sub

    Public Shared Sub Libre_Acceso()
        Preparar_Base()
        Using Panel As New CentralSimulada
            Ejecutar(BASE_DATOS, "Insert into FGroups (xSite, xGroups, xName) values (1, 12, 'Limpieza')")
            Conectar()
            Abrir(Of Ctrl026)(Sub(L)
                                  L.ComboBox1.SelectedIndex = 1
                                  L.btnAceptar.PerformClick()
                              End Sub)
            Assert.Equal(12.0, CDbl(Tabla(BASE_DATOS, "Select xGroup1 from FPassGroupEx where xSite = 1").Rows(0)(0)))
            ' Block 7 byte 0: the group's two digits, 2 + 4 bits.
            Assert.Equal({&H12}, Octetos(7, 0, 1))
        End Using
    End Sub

    <Fact>
    Public Sub MAZ_moves_a_door_into_a_zone_and_sends_ZONAS()
        Nueva_Carpeta()
        En_Proceso("Tests.EditoresCentralTests.Zonas")
    End Sub

    Public Shared Sub Zonas()
        Preparar_Base()
        Using Panel As New CentralSimulada
            Ejecutar(BASE_DATOS, "Insert into FDoor (xSite, xDoor, xDescription, xType) values (1, 4, 'Almacen', '101')")
            Ejecutar(BASE_DATOS, "Insert into FGroups (xSite, xGroups, xName) values (1, 12, 'Limpieza')")
            SW_CONECTADO = True
            Abrir(Of Ctrl040)(Sub(Z)
                                  Z.Tvw.SelectedNode = Z.Tvw.Nodes.Find("PN004", True)(0)
                                  Z.M2.PerformClick()
                                  Z.ComboNivel2.SelectedIndex = 2
                                  Z.ComboControlZona2.SelectedIndex = 1
                                  Z.ComboControlZona3.SelectedIndex = 2
                                  Z.ComboControlZona4.SelectedIndex = 3
                                  Z.ComboGrupo1.SelectedIndex = 1
                                  Z.Command3.PerformClick()
                              End Sub)
            Assert.Equal(2.0, CDbl(Tabla(BASE_DATOS, "Select xZone from FDoor where xSite = 1 and xDoor = 4").Rows(0)(0)))
            Assert.Equal({3.0, 12.0}, Tabla(BASE_DATOS, "Select xLebelZone2, xGroup1 from FZones where xSite = 1").Rows(0).ItemArray.Select(Function(V) CDbl(V)).ToArray())
            ' Block 387: zone 1's control and group (offset 8), zone 2's doors (16: door 4 is bit
            ' 4 from the top) and level (20).
            Assert.Equal({1, &H12, 2, 0}, Octetos(387, 8, 4))
            Assert.Equal({&H10, 0, 0, 0, 3}, Octetos(387, 16, 5))
        End Using
    End Sub

End Class
