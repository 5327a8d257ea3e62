Imports System.Text
Imports iTextSharp.text.pdf

''' <summary>
''' The reports of the menu (Ctrl001.Lanzador opens each form with ShowDialog; MTR's viewer, which
''' it shows modeless, is shown modal here only to wait for it): each test fills
''' the tables the report reads (rows written with Ejecutar: the program's editors would be a long
''' path to the same rows), sets the form's filter, exports once to each item of its type combo
''' (PDF, .xls, .txt) and reads the files written under C:\LANRAREX\Temp. Each runs in a process of
''' its own (En_Proceso): the forms are modal and heavy.
''' </summary>
Public Class InformesTests

    ''' <summary>
    ''' Checks the report forms of LorviVel by seeding tables in a freshly prepared database,
    ''' setting each form's filter, exporting once to each of the three items of its type combo, and
    ''' then searching the written files for texts that must and must not appear. Each public Fact
    ''' runs its Shared twin in a separate process through En_Proceso. Each twin prepares the base,
    ''' either directly or through Movimientos, before calling Ejecutar, and calls Exportar last.
    ''' Exportar passes the filter and the button clicks to a Conductor callback that runs while the
    ''' form is modal. It then reads PDF pages as string tokens and reads the other files as text.
    ''' </summary>
    <Fact>
    Public Sub MIC_Grupos()
        En_Proceso("Tests.InformesTests.Grupos")
    End Sub

    Public Shared Sub Grupos()
        ' The string Preparar_Base returns, joined with /DatsysNet.mdb, is the database path that
        ' Ejecutar writes to.
        Dim Base As String = Preparar_Base() & "/DatsysNet.mdb"
        ' Only group 2 lies in the range 2 to 2, and the test expects the name of its profile 5
        ' from FPrf next to it; groups 1 and 3 must not appear.
        Ejecutar(Base, "insert into FGroups (xSite, xGroups, xName, xPrf1, xAntipass) values (1, 1, 'Grupo Uno', 0, 'S'), (1, 2, 'Grupo Dos', 5, 'N'), (1, 3, 'Grupo Tres', 0, 'N')")
        Ejecutar(Base, "insert into FPrf (xSite, xPrf, xName) values (1, 5, 'Perfil Cinco')")
        Exportar(New LorviVel.Ctrl043, Desde_Hasta("2", "2"), {"Grupo Dos", "Perfil Cinco"}, {"Grupo Uno", "Grupo Tres"})
    End Sub

    <Fact>
    Public Sub MIF_Perfiles()
        En_Proceso("Tests.InformesTests.Perfiles")
    End Sub

    Public Shared Sub Perfiles()
        Dim Base As String = Preparar_Base() & "/DatsysNet.mdb"
        ' Profile 2 is the only one with xActiveDoors and xH01 set; the range 2 to 2 must list it
        ' with H07 and leave profiles 1 and 3 out.
        Ejecutar(Base, "insert into FPrf (xSite, xPrf, xName, xActiveDoors, xH01) values (1, 1, 'Perfil Uno', '', ''), (1, 2, 'Perfil Dos', '01', 'H07'), (1, 3, 'Perfil Tres', '', '')")
        Ejecutar(Base, "insert into FDoor (xSite, xDoor, xDescription) values (1, 2, 'Puerta')")
        Exportar(New LorviVel.Ctrl072, Desde_Hasta("2", "2"), {"Perfil Dos", "H07"}, {"Perfil Uno", "Perfil Tres"})
    End Sub

    <Fact>
    Public Sub MIT_Entradas()
        En_Proceso("Tests.InformesTests.Entradas")
    End Sub

    Public Shared Sub Entradas()
        Dim Base As String = Preparar_Base() & "/DatsysNet.mdb"
        Ejecutar(Base, "insert into FDoor (xSite, xDoor, xDescription, xType) values (1, 1, 'Puerta Uno', '001'), (1, 2, 'Puerta Dos', '001'), (1, 3, 'Puerta Tres', '001')")
        ' Door 2 of site 1 has input 3 of tag 12, so the range 2 to 2 must show Puerta Dos and
        ' Titular Doce only.
        Ejecutar(Base, "insert into FInput (xSite, xDoor, xInput, xTag) values (1, 1, 1, 11), (1, 2, 3, 12), (1, 3, 1, 13), (2, 2, 1, 14)")
        Ejecutar(Base, "insert into FTag (xTag, xName) values (11, 'Titular Once'), (12, 'Titular Doce'), (13, 'Titular Trece'), (14, 'Titular Catorce')")
        ' Site 2's input on a door of the same number stays out of site 1's door.
        Exportar(New LorviVel.Ctrl015, Desde_Hasta("2", "2"), {"Puerta Dos", "Titular Doce"}, {"Puerta Uno", "Titular Once", "Puerta Tres", "Titular Trece", "Titular Catorce"})
    End Sub

    <Fact>
    Public Sub MIX_Reles()
        En_Proceso("Tests.InformesTests.Reles")
    End Sub

    Public Shared Sub Reles()
        Dim Base As String = Preparar_Base() & "/DatsysNet.mdb"
        ' Tag 12 is the only row with xCardOut 2 and xNbOut 3; Puerta Dos is door 2. Filtering 12
        ' to 12 must name its holder and leave out tags 11 and 13.
        Ejecutar(Base, "insert into FRelOut (xSite, xTag, xCardOut, xNbOut) values (1, 11, 1, 0), (1, 12, 2, 3), (1, 13, 1, 0)")
        Ejecutar(Base, "insert into FTag (xTag, xName) values (11, 'Titular Once'), (12, 'Titular Doce'), (13, 'Titular Trece')")
        Ejecutar(Base, "insert into FDoor (xSite, xDoor, xDescription) values (1, 2, 'Puerta Dos')")
        Exportar(New LorviVel.Ctrl071, Desde_Hasta("12", "12"), {"Titular Doce", "Puerta Dos"}, {"Titular Once", "Titular Trece"})
    End Sub

    <Fact>
    Public Sub MIH_Horarios()
        En_Proceso("Tests.InformesTests.Horarios")
    End Sub

    Public Shared Sub Horarios()
        Dim Base As String = Preparar_Base() & "/DatsysNet.mdb"
        ' The FHour rows already exist after Preparar_Base, so they are updated rather than
        ' inserted. xHour holds the code followed by the name. The test expects xHourI1 800 of H02
        ' to appear as 08:00, while xHourF1 2200 of H04, outside the range 2 to 3, must not appear
        ' as 22:00.
        Ejecutar(Base, "update FHour set xHour = 'H02Turno Dos', xHourI1 = 800, xHourF1 = 1400, xDayOk = '1111100' where xSite = 1 and xHour like 'H02%'")
        Ejecutar(Base, "update FHour set xHour = 'H04Turno Cuatro', xHourI1 = 1500, xHourF1 = 2200, xDayOk = '1111100' where xSite = 1 and xHour like 'H04%'")
        Exportar(New LorviVel.Ctrl013, Desde_Hasta("2", "3"), {"Turno Dos", "08:00"}, {"Turno Cuatro", "22:00"})
    End Sub

    <Fact>
    Public Sub MIP_Puertas()
        En_Proceso("Tests.InformesTests.Puertas")
    End Sub

    Public Shared Sub Puertas()
        Dim Base As String = Preparar_Base() & "/DatsysNet.mdb"
        ' Three doors are inserted, and only door 2 lies inside the range 2 to 2.
        Ejecutar(Base, "insert into FDoor (xSite, xDoor, xDescription, xType, xProtection, xIO) values (1, 1, 'Puerta Uno', '001', '0', ''), (1, 2, 'Puerta Dos', '001', '0', 'E'), (1, 3, 'Puerta Tres', '001', '0', '')")
        Exportar(New LorviVel.Ctrl010, Desde_Hasta("2", "2"), {"Puerta Dos"}, {"Puerta Uno", "Puerta Tres"})
    End Sub

    <Fact>
    Public Sub MIV_Visitas()
        En_Proceso("Tests.InformesTests.Visitas")
    End Sub

    Public Shared Sub Visitas()
        Dim Base As String = Preparar_Base() & "/DatsysNet.mdb"
        Ejecutar(Base, "insert into FSites (xSite, xName) values (2, 'Anexo')")
        Ejecutar(Base, "insert into FVisitEx (xSite, xUsr, xDate1, xHour1, xDate2, xHour2) values (1, 4711, '2024-03-01 00:00:00', 900, '2024-03-02 00:00:00', 1800), (2, 5822, '2024-04-05 00:00:00', 1000, '2024-04-06 00:00:00', 1900)")
        ' The filter selects item 2 of ComboSites. The test expects visit 5822 of site 2, whose
        ' xDate1 appears as 05/04/24 (day/month/year), and not visit 4711 of site 1.
        Exportar(New LorviVel.Ctrl044, Sub(F) CType(Hallar(F, "ComboSites"), ComboBox).SelectedIndex = 2,
                 {"5822", "05/04/24"}, {"4711", "01/03/24"})
    End Sub

    <Fact>
    Public Sub MIW_Sitios()
        En_Proceso("Tests.InformesTests.Sitios")
    End Sub

    Public Shared Sub Sitios()
        Dim Base As String = Preparar_Base() & "/DatsysNet.mdb"
        Ejecutar(Base, "insert into FSites (xSite, xName, xCodC, xIden) values (2, 'Anexo Norte', '87654321', 'ID77')")
        ' Ctrl063 takes no filter: Sub(F) Return leaves the form as it opens. Fuera is empty, so
        ' only the presence of site 2's fields is checked.
        Exportar(New LorviVel.Ctrl063, Sub(F) Return, {"Anexo Norte", "87654321", "ID77"}, {})
    End Sub

    <Fact>
    Public Sub MIS_Matriculas()
        En_Proceso("Tests.InformesTests.Matriculas")
    End Sub

    Public Shared Sub Matriculas()
        Dim Base As String = Preparar_Base() & "/DatsysNet.mdb"
        ' In text order only 2222BBB lies between 2000 and 2999; the test expects that plate and
        ' its holder, and neither of the other plates.
        Ejecutar(Base, "insert into FTag (xTag, xName, xId, xPlate) values (11, 'Titular Once', '0000000B', '1111AAA'), (12, 'Titular Doce', '0000000C', '2222BBB'), (13, 'Titular Trece', '0000000D', '3333CCC')")
        Exportar(New LorviVel.Ctrl078, Desde_Hasta("2000", "2999"), {"2222BBB", "Titular Doce"}, {"1111AAA", "3333CCC", "Titular Once"})
    End Sub

    <Fact>
    Public Sub MUF_Accesos()
        En_Proceso("Tests.InformesTests.Accesos")
    End Sub

    Public Shared Sub Accesos()
        Dim Base As String = Preparar_Base() & "/DatsysNet.mdb"
        Ejecutar(Base, "update FUser set xName = 'Operador Cero' where xNumber = 0")
        Ejecutar(Base, "insert into FUser (xNumber, xName) values (1, 'Operador Uno')")
        ' The range 01/03/24 to 31/03/24 covers M101 on 5 March and excludes M102 on 10 April.
        Ejecutar(Base, "insert into FAccess (XUsr, XDateI, XDateF) values ('M101', '2024-03-05 08:00:00', '2024-03-05 09:30:00'), ('M102', '2024-04-10 10:00:00', '2024-04-10 11:00:00')")
        ' Here Filtro also presses Command3 and Command1 before the type is chosen. The type combo
        ' and accept button differ on this form, so ComboImpre and btnImprimirOk are passed as
        ' Exportar's optional names.
        Exportar(New LorviVel.Ctrl041, Sub(F)
                                           Hallar(F, "TextBox1").Text = "01/03/24"
                                           Hallar(F, "TextBox2").Text = "31/03/24"
                                           CType(Hallar(F, "Command3"), Button).PerformClick()
                                           CType(Hallar(F, "Command1"), Button).PerformClick()
                                       End Sub, {"Operador Cero", "M101"}, {"Operador Uno", "M102"}, "ComboImpre", "btnImprimirOk")
    End Sub

    ''' <summary>Movements of tags 11 and 12 at doors 1 (entry) and 2 (exit) yesterday, with their names.</summary>
    Private Shared Sub Movimientos()
        Dim Base As String = Preparar_Base() & "/DatsysNet.mdb"
        ' Dia is yesterday in yyyy-MM-dd form, so the movements move with the day of the run. Tag
        ' 11 enters at 08:00 and leaves at 16:00, and tag 12 enters at 09:00 and leaves at 17:00;
        ' each uses a distinct xLine from 1 to 4.
        Dim Dia As String = Format(Now.AddDays(-1), "yyyy-MM-dd")
        Ejecutar(Base, "insert into FTag (xTag, xName) values (11, 'Titular Once'), (12, 'Titular Doce')")
        Ejecutar(Base, "insert into FDoor (xSite, xDoor, xDescription, xIO) values (1, 1, 'Puerta Uno', 'E'), (1, 2, 'Puerta Dos', 'S')")
        Ejecutar(Base, "insert into FMvtos (xSite, xDate, xTag, xDoor, xLine, xType) values " &
                 "(1, '" & Dia & " 08:00:00', 11, 1, 1, 0), (1, '" & Dia & " 16:00:00', 11, 2, 2, 0), " &
                 "(1, '" & Dia & " 09:00:00', 12, 1, 3, 0), (1, '" & Dia & " 17:00:00', 12, 2, 4, 0)")
    End Sub

    <Fact>
    Public Sub MTS_Presencia()
        En_Proceso("Tests.InformesTests.Presencia")
    End Sub

    Public Shared Sub Presencia()
        ' Movimientos has already prepared the base, so the extra rows go through the program's
        ' own BASE_DATOS path.
        Movimientos()
        ' Tag 13 has only an exit, listed right after tag 12's day.
        Ejecutar(LorviVel.LorviVel.BASE_DATOS, "insert into FTag (xTag, xName) values (13, 'Titular Trece')")
        Ejecutar(LorviVel.LorviVel.BASE_DATOS, "insert into FMvtos (xSite, xDate, xTag, xDoor, xLine, xType) values (1, '" & Format(Now.AddDays(-1), "yyyy-MM-dd") & " 18:00:00', 13, 2, 5, 0)")
        Exportar(New LorviVel.Ctrl017, Sub(F)
                                           ' The range from tag 12 to tag 13 leaves tag 11 out;
                                           ' items are chosen by the "number - name" text the
                                           ' combos hold.
                                           CType(Hallar(F, "Combobox1"), ComboBox).SelectedItem = "12 - Titular Doce"
                                           CType(Hallar(F, "ComboBox2"), ComboBox).SelectedItem = "13 - Titular Trece"
                                           CType(Hallar(F, "Command3"), Button).PerformClick()
                                           CType(Hallar(F, "Button8"), Button).PerformClick()
                                       End Sub, {"Titular Doce"}, {"Titular Once"}, "ComboImpre", "btnImprimirOk")
        ' 09:00 to 17:00: the hours column of the .xls reads 8,00; tag 13's exit gets no hours
        ' from tag 12's entry (09:00 to 18:00, 9,00).
        Dim Hoja As String = File.ReadAllText(Directory.GetFiles("C:/LANRAREX/Temp", "*.xls").Single(), Encoding.Default)
        Assert.Contains(vbTab & "8,00", Hoja)
        Assert.DoesNotContain(vbTab & "9,00", Hoja)
    End Sub

    <Fact>
    Public Sub MTM_Movimientos_Puerta()
        En_Proceso("Tests.InformesTests.Movimientos_Puerta")
    End Sub

    Public Shared Sub Movimientos_Puerta()
        Movimientos()
        Exportar(New LorviVel.Ctrl020, Sub(F)
                                           ' The door range 2 to 2 keeps the exits at Puerta Dos
                                           ' (16:00 and 17:00) and drops door 1's 08:00 entry.
                                           CType(Hallar(F, "ComboBox6"), ComboBox).SelectedIndex = 1
                                           CType(Hallar(F, "Combobox1"), ComboBox).SelectedItem = "2 - Puerta Dos"
                                           CType(Hallar(F, "ComboBox2"), ComboBox).SelectedItem = "2 - Puerta Dos"
                                           CType(Hallar(F, "Command3"), Button).PerformClick()
                                           CType(Hallar(F, "Button8"), Button).PerformClick()
                                       End Sub, {"Puerta Dos", "16:00:00", "17:00:00"}, {"Puerta Uno", "08:00:00"}, "ComboImpre", "btnImprimirOk")
    End Sub

    <Fact>
    Public Sub MTR_Exportar_Movimientos()
        En_Proceso("Tests.InformesTests.Exportar_Movimientos")
    End Sub

    Public Shared Sub Exportar_Movimientos()
        Movimientos()
        Exportar(New LorviVel.Ctrl018, Sub(F)
                                           ' The tag range 11 to 11 keeps tag 11's movements,
                                           ' including its exit at Puerta Dos, and none of tag
                                           ' 12's.
                                           CType(Hallar(F, "Combobox1"), ComboBox).SelectedItem = "11 - Titular Once"
                                           CType(Hallar(F, "ComboBox2"), ComboBox).SelectedItem = "11 - Titular Once"
                                           CType(Hallar(F, "Command3"), Button).PerformClick()
                                           CType(Hallar(F, "Button8"), Button).PerformClick()
                                       End Sub, {"Titular Once", "Puerta Dos"}, {"Titular Doce"}, "ComboImpre", "btnImprimirOk")
    End Sub

    ''' <summary>The filter of most reports: from TextBox1 to TextBox2.</summary>
    Private Shared Function Desde_Hasta(ByVal Desde As String, ByVal Hasta As String) As Action(Of Form)
        ' The closure holds the two strings, and Exportar calls it before each of the three
        ' exports, so both boxes are filled again every time.
        Return Sub(F)
                   Hallar(F, "TextBox1").Text = Desde
                   Hallar(F, "TextBox2").Text = Hasta
               End Sub
    End Function

    ''' <summary>
    ''' Shows the report form as Lanzador does; once shown, for each item of the type combo, Filtro
    ''' sets the filter (and opens the export panel where there is one), the item is chosen and the
    ''' accept button pressed (the message box saying that the written file could not be opened, as
    ''' no viewer is here, is answered). Then each file in C:\LANRAREX\Temp (one per type) must hold
    ''' every text of Dentro and none of Fuera.
    ''' </summary>
    Private Shared Sub Exportar(ByVal Informe As Form, ByVal Filtro As Action(Of Form), ByVal Dentro As String(), ByVal Fuera As String(),
                                Optional ByVal Tipos As String = "ComboBox1", Optional ByVal Boton As String = "Command1")
        Using Guia As New Conductor(Function(F)
                                        ' The callback acts only on the report form itself; for
                                        ' any other form it returns False and does nothing.
                                        If F IsNot Informe Then Return False
                                        ' Items 0 to 2 are the three types. Filtro runs again
                                        ' before each one, so every export starts from the same
                                        ' filter.
                                        For I As Integer = 0 To 2
                                            Filtro(F)
                                            CType(Hallar(F, Tipos), ComboBox).SelectedIndex = I
                                            CType(Hallar(F, Boton), Button).PerformClick()
                                        Next
                                        ' Closing the form ends ShowDialog, so the files are
                                        ' checked only after all three exports.
                                        F.Close()
                                        Return True
                                    End Function)
            ' ShowDialog blocks until the callback closes the form. Close does not dispose a form
            ' shown modally, hence the explicit Dispose.
            Informe.ShowDialog()
            Informe.Dispose()
        End Using
        Dim Ficheros As String() = Directory.GetFiles("C:/LANRAREX/Temp")
        ' The folder must hold exactly three files, one per type; a missing or extra file fails
        ' the count.
        Assert.Equal(3, Ficheros.Length)
        For Each Fichero As String In Ficheros
            Dim Texto As String
            If Fichero.EndsWith(".pdf") Then
                Dim Lector As New PdfReader(Fichero)
                Dim Partes As New StringBuilder
                For Pagina As Integer = 1 To Lector.NumberOfPages
                    ' PrTokeniser walks each page's content stream, and only string tokens are
                    ' kept, one per line, so texts are matched against the drawn strings.
                    Dim Fichas As New PrTokeniser(Lector.GetPageContent(Pagina))
                    While Fichas.NextToken()
                        If Fichas.TokenType = PrTokeniser.TK_STRING Then Partes.Append(Fichas.StringValue & vbLf)
                    End While
                Next
                Texto = Partes.ToString()
            Else
                ' .xls and .txt files are read whole with Encoding.Default, the same way Presencia
                ' reads the .xls.
                Texto = File.ReadAllText(Fichero, Encoding.Default)
            End If
            For Each Parte As String In Dentro
                ' The message carries the whole file text, so a failure shows what the export
                ' actually wrote.
                Assert.True(Texto.Contains(Parte), Fichero & " lacks " & Parte & ":" & vbLf & Texto)
            Next
            For Each Parte As String In Fuera
                Assert.False(Texto.Contains(Parte), Fichero & " holds " & Parte & ":" & vbLf & Texto)
            Next
        Next
    End Sub

End Class
