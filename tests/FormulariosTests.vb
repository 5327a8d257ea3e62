Imports System.Reflection
Imports LorviVel

''' <summary>
''' Forms, each opened as Ctrl001.Lanzador opens it: Ctrl009 cardholders, Ctrl065
''' sites, Ctrl018 movements, and Ctrl006's Enter walk.
''' </summary>
Public Class FormulariosTests

    ' MAU, as Ctrl018 opens it for an unknown card: the new record takes the card's ID, and saving
    ' writes the FTag row (the ID padded with F to 8 characters as the panel stores it).
    <Fact>
    Public Sub Ctrl009_saves_a_new_cardholder_with_the_unknown_card_ID()
        Preparar_Base()
        LorviVel.LorviVel.xID_DESCONOCIDO = "1A2B3C"
        Using Guia As New Conductor(Function(F)
                                        Dim Fichas As Ctrl009 = CType(F, Ctrl009)
                                        Assert.Equal("1A2B3C", Fichas.TextBox3.Text)
                                        Fichas.TextBox2.Text = "Ana Ruiz"
                                        Fichas.Command3.PerformClick()
                                        Fichas.Close()
                                        Return True
                                    End Function) With {.Respuesta = DialogResult.Yes}
            Using Fichas As New Ctrl009
                Fichas.ShowDialog()
            End Using
        End Using
        LorviVel.LorviVel.xID_DESCONOCIDO = ""
        Dim Fila As Data.DataRow = Tabla("DatsysNet.mdb", "Select * from FTag").Rows.Cast(Of Data.DataRow).Single()
        Assert.Equal(1.0, CDbl(Fila!xTag))
        Assert.Equal("Ana Ruiz", CStr(Fila!xName).Trim())
        Assert.Equal("1A2B3CFF", CStr(Fila!xId).Trim())
    End Sub

    ' MA8: a site entered in Ctrl065 is saved in FSites, and the main window's site grid, rebuilt by
    ' Lanzador after the dialog, lists it.
    <Fact>
    Public Sub Ctrl065_saves_a_site_that_the_main_window_grid_then_lists()
        Nueva_Carpeta()
        En_Proceso("Tests.FormulariosTests.Sitio_Nuevo")
        Assert.Equal("Almacén", CStr(Tabla("DatsysNet.mdb", "Select xName from FSites where xSite = 2").Rows(0)!xName).Trim())
    End Sub

    Public Shared Sub Sitio_Nuevo()
        Dim Principal As Ctrl001 = InicioTests.Arrancar("000")
        Using Guia As New Conductor(Function(F)
                                        If Not TypeOf F Is Ctrl065 Then Return False
                                        Dim Sitios As Ctrl065 = CType(F, Ctrl065)
                                        Sitios.DataGrid1.Item(1, 1).Value = "Almacén"
                                        Sitios.DataGrid1.Item(3, 1).Value = "127.0.0.1"
                                        Sitios.Command3.PerformClick()
                                        Sitios.Close()
                                        Return True
                                    End Function) With {.Respuesta = DialogResult.Yes}
            GetType(Ctrl001).GetMethod("Lanzador", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Principal, {"MA8"})
        End Using
        Assert.Equal("2", CStr(Principal.DataGrid1.Item(0, 1).Value))
        Principal.Close()
    End Sub

    ' MTR: Ctrl018 lists the movements of its date range in the 13 columns Cargar_Grid fills.
    <Fact>
    Public Sub Ctrl018_lists_the_movements_in_its_13_columns()
        Preparar_Base()
        Ejecutar("DatsysNet.mdb", "Insert into FTag (xTag, xName) values (7, 'Ana Ruiz')")
        Ejecutar("DatsysNet.mdb", "Insert into FMvtos (xSite, xDate, xTag, xDoor, xLine, xType) values (1, '" & Format(Now.AddDays(-1), "yyyy-MM-dd HH:mm:ss") & "', 7, 1, 1, 0)")
        Using Guia As New Conductor()
            Using Visor As New Ctrl018
                Visor.Show()
                Visor.Command3.PerformClick()
                Assert.Equal(13, Visor.DataGrid1.ColumnCount)
                Assert.Contains(Visor.DataGrid1.Rows.Cast(Of DataGridViewRow), Function(R) CStr(R.Cells(2).Value) = "Ana Ruiz")
            End Using
        End Using
    End Sub

    ' Ctrl006: Enter in each of the 50 boxes moves to the box numbered one higher, and from
    ' TextBox50 to Command3.
    <Fact>
    Public Sub Ctrl006_Enter_walks_the_boxes_to_Command3()
        Preparar_Base()
        Using Guia As New Conductor()
            Using Horarios As New Ctrl006
                Horarios.Show()
                For I As Integer = 1 To 50
                    Dim Caja As Control = Hallar(Horarios, "TextBox" & Format(I, "00"))
                    Caja.Focus()
                    GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Caja, {New KeyEventArgs(Keys.Return)})
                    Assert.Equal(If(I < 50, "TextBox" & Format(I + 1, "00"), "Command3"), Horarios.ActiveControl.Name)
                Next
            End Using
        End Using
    End Sub

End Class
