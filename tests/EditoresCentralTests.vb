Imports LorviVel
Imports LorviVel.LorviVel
Imports LorviVel.LorviVelF

''' <summary>
''' The menu editors that send their section to the panels (the stand-in of
''' CentralSimulada), each checked by the bytes the panel then holds, read back with Leer_Bloque as
''' the program reads them, and by the rows the database got. Each runs in its own process
''' (En_Proceso): the program keeps its panel connections in module fields.
''' </summary>
Public Class EditoresCentralTests

    ''' <summary>
    ''' Opens a menu form as Ctrl001.Lanzador does (New, ShowDialog), runs Accion on it once shown
    ''' and closes it (the Conductor runs it outside its timer's tick, so the message boxes it opens
    ''' are answered, with Respuesta); what it throws is thrown again here. Returns the message
    ''' boxes' texts.
    ''' </summary>
    Private Shared Function Abrir(Of T As {Form, New})(ByVal Accion As Action(Of T), Optional ByVal Respuesta As DialogResult = DialogResult.Yes) As List(Of String)
        Dim Fallo As Runtime.ExceptionServices.ExceptionDispatchInfo = Nothing
        Using Formulario As New T
            Dim Paso As Action = Sub()
                                     Try
                                         Accion(Formulario)
                                     Catch Ex As Exception
                                         Fallo = Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Ex)
                                     End Try
                                     Formulario.Close()
                                 End Sub
            Using Guia As New Conductor(Function(F)
                                            If F IsNot Formulario Then Return False
                                            Paso()
                                            Return True
                                        End Function)
                Guia.Respuesta = Respuesta
                Formulario.ShowDialog()
                If Fallo IsNot Nothing Then Fallo.Throw()
                Return Guia.Mensajes
            End Using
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
            ' An end hour earlier than the start (08:30 to 07:45) is refused and nothing is saved.
            Assert.Contains(Mensaje("Ctrl006", 3), Abrir(Of Ctrl073)(Sub(H)
                                                                      H.DataGrid1.Item(3, 2).Value = "07:45"
                                                                      H.Command3.PerformClick()
                                                                  End Sub))
            Assert.Equal(1245.0, CDbl(Tabla(BASE_DATOS, "Select xHourF1 from FHour where xSite = 1 and xHour like 'H03%'").Rows(0)(0)))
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

    <Fact>
    Public Sub MAE_saves_an_evacuation_plan_and_sends_RELOUT_and_RELENT()
        Nueva_Carpeta()
        En_Proceso("Tests.EditoresCentralTests.Planes")
    End Sub

    Public Shared Sub Planes()
        Preparar_Base()
        Using Panel As New CentralSimulada
            Ejecutar(BASE_DATOS, "Insert into FDoor (xSite, xDoor, xDescription, xType) values (1, 2, 'Salida', '101')")
            Ejecutar(BASE_DATOS, "Insert into FPrf (xSite, xPrf, xName) values (1, 7, 'Evacuar')")
            SW_CONECTADO = True
            Abrir(Of Ctrl068)(Sub(E)
                                  E.ComboBox1.SelectedIndex = 1
                                  E.ComboPStart1.SelectedIndex = 1
                                  E.ComboNStart1.SelectedIndex = 3
                                  E.Command3.PerformClick()
                              End Sub)
            Assert.Equal({7.0, 2.0, 3.0}, Tabla(BASE_DATOS, "Select xPrf1, xDoorStart1, xInStart1 from FPlan where xSite = 1").Rows(0).ItemArray.Select(Function(V) CDbl(V)).ToArray())
            ' RELOUT: plan 1's profile at byte 27833 (block 434, offset 57); RELENT: code 3001 at
            ' door 2, input 3 (bytes 548-549: block 8, offset 36).
            Assert.Equal({7}, Octetos(434, 57, 1))
            Assert.Equal({&H30, &H1}, Octetos(8, 36, 2))
        End Using
    End Sub

    <Fact>
    Public Sub MAQ_writes_the_anti_passback_grade_and_a_tags_state_to_the_panel()
        Nueva_Carpeta()
        En_Proceso("Tests.EditoresCentralTests.Antipassback")
    End Sub

    Public Shared Sub Antipassback()
        Preparar_Base()
        Using Panel As New CentralSimulada
            Ejecutar(BASE_DATOS, "Insert into FTag (xTag, xName, xId) values (25, 'Ana', '0A1B2C3D')")
            Ejecutar(BASE_DATOS, "Insert into FZones (xSite, xGrade) values (1, 0)")
            SW_CONECTADO = True
            Dim Mensajes As List(Of String) = Abrir(Of Ctrl053)(Sub(A)
                                                                    ' The form reads the panel's state on its own timer after Load.
                                                                    Esperar(Function() Not A.Timer1.Enabled AndAlso A.Command3.Enabled)
                                                                    A.ComboBox1.SelectedIndex = 2
                                                                    A.DataGrid1.Item(4, 0).Value = True
                                                                    A.Command3.PerformClick()
                                                                End Sub)
            Assert.Equal(Mensaje("Ctrl053", 103), Mensajes.Last())
            Assert.Equal(2.0, CDbl(Tabla(BASE_DATOS, "Select xGrade from FZones where xSite = 1").Rows(0)(0)))
            ' The grade at block 387, offset 58; tag 25's state (second entry relay) at byte 24 of block 456.
            Assert.Equal({2}, Octetos(387, 58, 1))
            Assert.Equal({&H40}, Octetos(456, 24, 1))
        End Using
    End Sub

    <Fact>
    Public Sub MAK_shows_relay_and_input_state_drives_a_relay_and_renames_it()
        Nueva_Carpeta()
        En_Proceso("Tests.EditoresCentralTests.Arbol_En_Vivo")
    End Sub

    Public Shared Sub Arbol_En_Vivo()
        Preparar_Base()
        Using Panel As New CentralSimulada
            Ejecutar(BASE_DATOS, "Insert into FDoor (xSite, xDoor, xDescription, xType) values (1, 5, 'Garaje', '101')")
            SW_CONECTADO = True
            ' Door 5's outputs as the panel holds them (Leer_Estado_Reles: door + 11).
            Dim Reles As Func(Of Integer) = Function() Asc(Mid(Leer_Estado_Reles(1), 16, 1))
            Abrir(Of Ctrl069)(Sub(K)
                                  Dim Rele As TreeNode = K.Tvw.Nodes.Find("01005R2", True)(0)
                                  K.Tvw.SelectedNode = Rele
                                  K.M2.PerformClick()
                                  ' The state timer shows the held relay in the tree and the list, the input off.
                                  Assert.True(Esperar(Function() Rele.ImageIndex = 11 AndAlso Valor(K.DataGrid1.Item(1, 0).Value) = 5, 10))
                                  Assert.Equal(15, K.Tvw.Nodes.Find("01005E1", True)(0).ImageIndex)
                                  K.M3.PerformClick()
                                  Assert.Equal(0, Reles())
                                  K.M1.PerformClick()
                                  Assert.Equal(2, Reles())
                                  K.M8.PerformClick()
                                  K.TextBox1.Text = "Barrera"
                                  K.btnAceptar.PerformClick()
                              End Sub)
            Assert.Equal("Barrera", Trim(CStr(Tabla(BASE_DATOS, "Select xNameRele2 from FDoor where xSite = 1 and xDoor = 5").Rows(0)(0))))
        End Using
    End Sub

    <Fact>
    Public Sub MTY_MTX_list_who_is_present_and_absent_per_zone_from_the_panel()
        Nueva_Carpeta()
        En_Proceso("Tests.EditoresCentralTests.Presencia_Ausencia_Zonas")
    End Sub

    Public Shared Sub Presencia_Ausencia_Zonas()
        Preparar_Base()
        Using Panel As New CentralSimulada
            Ejecutar(BASE_DATOS, "Insert into FTag (xTag, xName, xId) values (25, 'Ana', '0A1B2C3D')")
            SW_CONECTADO = True
            ' The panel's zone state: tag 25 (byte 24 of block 456) inside zone 1 (top bit).
            Grabar_Bloque(1, 456, New String(Chr(0), 24) & Chr(&H80) & New String(Chr(0), 39))
            Presencia_Ausencia = "P"
            Abrir(Of Ctrl048)(Sub(P)
                                  P.Command3.PerformClick()
                                  Assert.Equal({"25", "Ana", "1"}, {CStr(P.DataGrid1.Item(0, 0).Value), CStr(P.DataGrid1.Item(1, 0).Value), P.Label9.Text})
                              End Sub)
            Presencia_Ausencia = "A"
            Abrir(Of Ctrl048)(Sub(A)
                                  A.Command3.PerformClick()
                                  ' Of the 3000 tags, all but 25 are out of zone 1; all are out of zone 2.
                                  Assert.Equal({"2999", "3000"}, {A.Label9.Text, A.Label10.Text})
                                  Assert.Equal("Ana", CStr(A.DataGrid2.Item(1, 24).Value))
                              End Sub)
        End Using
    End Sub

    ''' <summary>Door 7 of site 1 with the stand-in's plate reader, as Ctrl008 saves it.</summary>
    Private Shared Sub Puerta_Con_Lector(ByVal Panel As CentralSimulada)
        Ejecutar(BASE_DATOS, "Insert into FDoor (xSite, xDoor, xDescription, xType, xLecSN, xIPLec, xPortLec, xCodCLec, xCodSLec) values (1, 7, 'Parking', '101', 'S', '127.0.0.1', " & Panel.Puerto_Lector & ", '" & CentralSimulada.CODIGO_CENTRAL & "', '" & CentralSimulada.CODIGO_SITIO & "')")
    End Sub

    <Fact>
    Public Sub MCM_sends_the_plate_table_to_the_plate_readers()
        Nueva_Carpeta()
        En_Proceso("Tests.EditoresCentralTests.Matriculas")
    End Sub

    Public Shared Sub Matriculas()
        Preparar_Base()
        Using Panel As New CentralSimulada
            Puerta_Con_Lector(Panel)
            Ejecutar(BASE_DATOS, "Insert into FTag (xTag, xName, xId, xPlate) values (5, 'Ana', '0A1B2C3D', '1234ABC')")
            Dim Mensajes As List(Of String) = Abrir(Of Ctrl077)(Sub(M) M.Command1.PerformClick())
            Assert.Equal({Mensaje("Ctrl011", 18)}, Mensajes)
            ' Tag 5 opens block 1 of the reader's table: the plate right-aligned in 12 bytes, NUL
            ' for space, then the card id. Read back with the reader's @RB, the key of its codes.
            Dim Orden As String = Encriptar_Comunicacion(CentralSimulada.CODIGO_SITIO, CentralSimulada.CODIGO_CENTRAL) & CentralSimulada.CODIGO_CENTRAL & "0001"
            Dim Respuesta As Byte() = Leer_Datos_Lector(1, 7, "@RB" & String.Concat(Enumerable.Range(0, 8).Select(Function(I) Chr(Convert.ToInt32(Orden.Substring(I * 2, 2), 16)))))
            Assert.Equal(New String(Chr(0), 5) & "1234ABC" & Chr(&HA) & Chr(&H1B) & Chr(&H2C) & Chr(&H3D), Text.Encoding.Default.GetString(Respuesta, 11, 16))
            ' A reader that answers no more fails the export and leaves the panel link free.
            Ejecutar(BASE_DATOS, "Update FDoor set xPortLec = 9 where xSite = 1 and xDoor = 7")
            Assert.Equal({Mensaje("Ctrl011", 5)}, Abrir(Of Ctrl077)(Sub(M) M.Command1.PerformClick()))
            Assert.Equal("VERDE", SEMAFORO)
        End Using
    End Sub

    <Fact>
    Public Sub MAP_Ctrl008_reads_and_writes_the_doors_plate_reader()
        Nueva_Carpeta()
        En_Proceso("Tests.EditoresCentralTests.Lector_De_Matriculas")
    End Sub

    Public Shared Sub Lector_De_Matriculas()
        Preparar_Base()
        ' Ctrl008 offers the reader ports 18700-18799: the stand-in's reader takes a free one.
        Dim Puerto As Integer = Enumerable.Range(18700, 100).First(Function(P)
                                                                       Try
                                                                           Dim Prueba As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, P)
                                                                           Prueba.Start()
                                                                           Prueba.Stop()
                                                                           Return True
                                                                       Catch
                                                                           Return False
                                                                       End Try
                                                                   End Function)
        Using Panel As New CentralSimulada(Lector:=Puerto)
            Puerta_Con_Lector(Panel)
            SW_MATRICULAS = True
            ' The reader's configuration (@RC) fills the tab; a new name and codes are written (@WC).
            Dim Mensajes As List(Of String) = Abrir(Of Ctrl008)(Sub(D)
                                                                    Assert.Equal({"127.0.0.1", Puerto.ToString(), "00-00-00-00-00-00"}, {D.TextBox5.Text, D.ComboBox8.Text, D.lblMACx.Text})
                                                                    D.TextBox9.Text = "PORTON"
                                                                    D.TextBox7.Text = "5678"
                                                                    D.TextBox8.Text = "87654321"
                                                                    D.btnAceptar.PerformClick()
                                                                End Sub)
            Assert.Equal({Mensaje("Ctrl008", 2)}, Mensajes)
            Assert.Equal({"5678", "87654321"}, Tabla(BASE_DATOS, "Select xCodCLec, xCodSLec from FDoor where xSite = 1 and xDoor = 7").Rows(0).ItemArray.Select(Function(V) Trim(CStr(V))).ToArray())
            ' Opened again, the form reads the reader with the new codes: it took them, and the name.
            Abrir(Of Ctrl008)(Sub(D) Assert.Equal("PORTON", D.TextBox9.Text))
        End Using
    End Sub

    <Fact>
    Public Sub MUG_Ctrl005_sends_the_unknown_users_flag_to_each_panel_and_reports_one_out_of_reach()
        Nueva_Carpeta()
        En_Proceso("Tests.EditoresCentralTests.Desconocidos")
    End Sub

    Public Shared Sub Desconocidos()
        Preparar_Base()
        Using Panel As New CentralSimulada
            ' Site 2 has no panel: it is reported, and the write to it gives up.
            Ejecutar(BASE_DATOS, "Insert into FSites (xSite, xName) values (2, 'Norte')")
            Conectar()
            Dim Mensajes As List(Of String) = Abrir(Of Ctrl005)(Sub(G)
                                                                    G.chkDesconocidos.Checked = True
                                                                    G.Command3.PerformClick()
                                                                End Sub)
            Assert.Contains(Mensaje("Ctrl032", 58), Mensajes)
            ' Block 6, byte 39; the form shows it again from the panel.
            Assert.Equal({1}, Octetos(6, 39, 1))
            Abrir(Of Ctrl005)(Sub(G) Assert.True(G.chkDesconocidos.Checked))
        End Using
    End Sub

    <Fact>
    Public Sub MAU_Ctrl009_sends_only_the_blocks_of_the_saved_tag()
        Nueva_Carpeta()
        En_Proceso("Tests.EditoresCentralTests.Enviar_Tag")
    End Sub

    Public Shared Sub Enviar_Tag()
        Preparar_Base()
        Using Panel As New CentralSimulada
            Ejecutar(BASE_DATOS, "Insert into FTag (xTag, xName, xId) values (25, 'Ana', '0A1B2C3D')")
            Conectar()
            Abrir(Of Ctrl009)(Sub(U)
                                  U.TextBox1.Text = "70"
                                  U.TextBox2.Text = "Luis"
                                  U.TextBox3.Text = "1A2B3C4D"
                                  U.ComboBox1.Text = "12"
                                  U.chkRele1.Checked = True
                                  U.Command3.PerformClick()
                              End Sub)
            Assert.Equal(1, Tabla(BASE_DATOS, "Select * from FTag where xTag = 70 and xName = 'Luis' and xActiveRelay = '10'").Rows.Count)
            ' Tag 70's id (block 156, offset 20) and relay + group byte (block 341, offset 5) are
            ' sent; tag 25's block (153) is not, though the database holds it.
            Assert.Equal({&H1A, &H2B, &H3C, &H4D}, Octetos(156, 20, 4))
            Assert.Equal({&H8C}, Octetos(341, 5, 1))
            Assert.Equal({0, 0, 0, 0}, Octetos(153, 32, 4))
        End Using
    End Sub

End Class
