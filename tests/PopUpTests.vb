Imports System.Drawing
Imports LANRAREXPop

''' <summary>
''' LOG-EV1Pop: the event files that LorviVel's Leer_Movimientos writes into Mvtos while
''' it reads a panel's log are shown by the pop-up's AllaDor, with the recorded video where the door
''' has it, and archived to Mvtos\Cop. Each runs in a process of its own (En_Proceso): the pop-up is
''' a form, and a display time of 0 ends its program.
''' </summary>
Public Class PopUpTests

    <Fact>
    Public Sub Movements_read_from_the_panel_are_shown_and_archived_three_at_most()
        Nueva_Carpeta()
        En_Proceso("Tests.PopUpTests.Mostrar_Movimientos")
    End Sub

    ''' <summary>
    ''' Four accesses of tag 1234 at door 1 in the panel's log; pop-up on (FConfig 50 xText2 "S", one
    ''' second an event, as Ctrl018 stores them). Leer_Movimientos writes four files; the pop-up drops
    ''' the fourth, shows the others in green with the cardholder's name and photo, and archives them.
    ''' </summary>
    Public Shared Sub Mostrar_Movimientos()
        Preparar_Base()
        ' The folders that LorviVel's start makes: the trace of the log lines, the event files.
        Directory.CreateDirectory("Log")
        Directory.CreateDirectory("Mvtos")
        Dim Foto As String = Path.GetFullPath("ana.png")
        Using Imagen As New Bitmap(40, 30)
            Imagen.Save(Foto)
        End Using
        Dim Base As String = LorviVel.LorviVel.BASE_DATOS
        Ejecutar(Base, "Update FConfig set xVal1 = 1, xText2 = 'S' where xCode = 50")
        Ejecutar(Base, "Insert into FTag (xTag, xName, xPhoto) values (1234, 'Ana Ruiz', '" & Foto & "')")
        Ejecutar(Base, "Insert into FDoor (xSite, xDoor, xDescription) values (1, 1, 'Entrada')")
        Using Central As New CentralSimulada
            LorviVel.LorviVel.SW_CONECTADO = True
            Dim Registro As String = ""
            For Segundo As Integer = 10 To 16 Step 2
                Registro &= Linea(New Date(2024, 3, 15, 10, 20, Segundo), 0, 1234, 1)
            Next
            LorviVel.LorviVelF.Grabar_Bloque(1, 512, Registro.PadRight(64, Chr(&HFA)))
            LorviVel.LorviVelF.Leer_Movimientos("CENTRAL", 1)
        End Using
        Assert.Equal(4, Directory.GetFiles("Mvtos", "*.Jalnotor").Length)

        ' What the pop-up shows is read while it shows it: its timer's handler clears it before it returns.
        Dim Visto As String = Nothing
        Using Guia As New Conductor(Function(F)
                                        Dim A As AllaDor = CType(F, AllaDor)
                                        If A.lblDato3.Visible Then Visto = String.Join("|", A.lblDato1.Text.Substring(0, 18), A.lblDato3.Text, A.BackColor = A.ModeloVerde.BackColor, A.Foto1.Image.Width)
                                        Return Visto IsNot Nothing
                                    End Function)
            Dim Emergente As New AllaDor
            Emergente.Show()
            Assert.True(Esperar(Function() Directory.GetFiles("Mvtos", "*.Jalnotor").Length = 0 AndAlso Directory.GetFiles(Path.Combine("Mvtos", "Cop")).Length = 3))
            Assert.Equal("15/03/2024 10:20:1|Ana Ruiz|True|40", Visto)
            Emergente.Close()
        End Using
    End Sub

    ''' <summary>A panel's 7-byte log line: date and time, type, tag and door, as Leer_Movimientos reads it.</summary>
    Private Shared Function Linea(ByVal Fecha As Date, ByVal Tipo As Integer, ByVal Tag As Integer, ByVal Puerta As Integer) As String
        Dim Bits As String = String.Concat({Fecha.Year - 2000, Fecha.Month, Fecha.Day, Fecha.Hour, Fecha.Minute, Fecha.Second \ 2, Tipo, Tag, Puerta}.
            Zip({7, 4, 5, 5, 6, 5, 4, 12, 8}, Function(Valor, Ancho) Convert.ToString(Valor, 2).PadLeft(Ancho, "0"c)))
        Return String.Concat(Enumerable.Range(0, 7).Select(Function(I) Chr(Convert.ToInt32(Bits.Substring(I * 8, 8), 2))))
    End Function

    ''' <summary>
    ''' With video on (the event file's Video "S", which Leer_Movimientos writes when FConfig
    ''' 50 xText14 is "S"), an event at a door with a recorder of type 0 opens AllaDor3 inside the
    ''' pop-up's right edge, replaying from the recorder (the stand-in Recorder.exe), and closes it
    ''' with the event.
    ''' </summary>
    <Fact>
    Public Sub With_video_on_the_recorder_type_0_replay_opens_beside_the_popup()
        Nueva_Carpeta()
        En_Proceso("Tests.PopUpTests.Mostrar_Video")
    End Sub

    Public Shared Sub Mostrar_Video()
        Preparar_Base()
        Dim Base As String = LorviVel.LorviVel.BASE_DATOS
        Using Grabador As Process = Process.Start(New ProcessStartInfo("mono", Path.Combine(Carpeta_Run, "Recorder.exe") & " 0") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Try
                Dim Puerto As String = Grabador.StandardOutput.ReadLine().Split(":"c)(1)
                Ejecutar(Base, "Update FConfig set xVal1 = 1 where xCode = 50")
                Ejecutar(Base, "Insert into FVidWriter (xNb, xIP, xPort, xUser, xPassWord, xPortHttp, xType) values (1, '127.0.0.1', '" & Puerto & "', 'admin', 'admin', '" & Puerto & "', '0')")
                Ejecutar(Base, "Insert into FDoor (xSite, xDoor, xWriter, xCameraNb, xSgPre, xSgPost) values (1, 1, 1, 1, 1, 2)")
                Directory.CreateDirectory("Mvtos")
                For Each Clave As String() In {({"CONEXIONMDB", LorviVel.LorviVel.CONEXIONMDB}), ({"FechaHora", Format(Now.AddSeconds(-30), "dd/MM/yyyy HH:mm:ss")}), ({"Tipo_Movimiento", "0"}), ({"Sitio", "1"}), ({"xPeriferico", "1"}), ({"Video", "S"})}
                    AllaDor2.GrabaINI(".\Mvtos\1.Jalnotor", "Movimiento", Clave(0), Clave(1))
                Next
                Dim Reproduccion As String = Nothing
                Using Guia As New Conductor(Function(F)
                                                If Not TypeOf F Is AllaDor3 OrElse CType(F, AllaDor3).lblVideo2.Text = "" Then Return False
                                                Reproduccion = F.Owner.Name & "|" & (F.Right = F.Owner.Right - 10)
                                                Return True
                                            End Function)
                    Dim Emergente As New AllaDor
                    Emergente.Show()
                    Assert.True(Esperar(Function() File.Exists(Path.Combine("Mvtos", "Cop", "1.Jalnotor")), 30))
                    Assert.Equal("AllaDor|True", Reproduccion)
                    Assert.False(Application.OpenForms.OfType(Of AllaDor3).Any())
                    Emergente.Close()
                End Using
            Finally
                Grabador.Kill()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' LorviVel starts the pop-up (Cargar_PopUp, at its start and after Ctrl018's settings) when
    ''' FConfig 50 xText2 is "S": LOG-EV1Pop.exe from the program's folder, working in LorviVel's
    ''' working folder, where it archives the event file found. A display time of 0 then ends it.
    ''' </summary>
    <Fact>
    Public Sub LorviVel_starts_the_popup_in_its_working_folder()
        Nueva_Carpeta()
        En_Proceso("Tests.PopUpTests.Arrancar_Emergente")
    End Sub

    Public Shared Sub Arrancar_Emergente()
        Preparar_Base()
        Dim Base As String = LorviVel.LorviVel.BASE_DATOS
        Ejecutar(Base, "Update FConfig set xVal1 = 1, xText2 = 'S' where xCode = 50")
        Directory.CreateDirectory("Mvtos")
        LorviVel.LorviVel.GrabaINI(".\Mvtos\1.Jalnotor", "Movimiento", "CONEXIONMDB", LorviVel.LorviVel.CONEXIONMDB)
        LorviVel.LorviVel.Cargar_PopUp()
        Try
            Assert.True(Esperar(Function() File.Exists(Path.Combine("Mvtos", "Cop", "1.Jalnotor")), 30))
        Finally
            ' The pop-up's own rule ends it: a display time of 0, read with the next event.
            Ejecutar(Base, "Update FConfig set xVal1 = 0 where xCode = 50")
            LorviVel.LorviVel.GrabaINI(".\Mvtos\2.Jalnotor", "Movimiento", "CONEXIONMDB", LorviVel.LorviVel.CONEXIONMDB)
        End Try
    End Sub

    ''' <summary>A file without CONEXIONMDB is archived without being shown.</summary>
    <Fact>
    Public Sub A_file_without_its_database_is_archived_unseen()
        Nueva_Carpeta()
        En_Proceso("Tests.PopUpTests.Archivar_Sin_Base")
    End Sub

    Public Shared Sub Archivar_Sin_Base()
        Directory.CreateDirectory("Mvtos")
        AllaDor2.GrabaINI(".\Mvtos\1.Jalnotor", "Movimiento", "Nombre", "Ana Ruiz")
        Dim Visto As Boolean = False
        Using Guia As New Conductor(Function(F)
                                        Visto = Visto OrElse CType(F, AllaDor).lblDato3.Text <> ""
                                        Return False
                                    End Function)
            Dim Emergente As New AllaDor
            Emergente.Show()
            Assert.True(Esperar(Function() File.Exists(Path.Combine("Mvtos", "Cop", "1.Jalnotor")) AndAlso Not File.Exists(Path.Combine("Mvtos", "1.Jalnotor"))))
            Assert.False(Visto)
            Emergente.Close()
        End Using
    End Sub

End Class
