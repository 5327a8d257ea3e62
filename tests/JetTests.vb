Imports System.Data
Imports System.Reflection
Imports Mono.Data.Sqlite

' LorviVel's own database code on the Jet stand-in (stubs/OleDb), each test in a fresh folder with
' the shipped softsys.mdb and langsys.mdb, as the run folder has them.
Public Class JetTests
    Implements IDisposable

    Private ReadOnly Anterior As String = Directory.GetCurrentDirectory()
    Private ReadOnly Carpeta As String

    Public Sub New()
        Carpeta = Nueva_Carpeta()
        LorviVel.LorviVel.BASE_DATOS = "DatsysNet.mdb"
        LorviVel.LorviVel.Directorio_Trabajo = ""
        LorviVel.LorviVel.PARAMETRO_IDIOMA = 3
        LorviVel.LorviVel.Iniciar_BD()
        LorviVel.LorviVel.Crear_Bd()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.SetCurrentDirectory(Anterior)
        SqliteConnection.ClearAllPools()
        Directory.Delete(Carpeta, True)
    End Sub

    ' Crear_Bd makes every FTablas table with its columns and types and the FIndices keys, and a
    ' second Crear_Bd, as every start runs it, leaves the database as it is.
    <Fact>
    Public Sub Crear_Bd_builds_every_table_and_key_from_softsys()
        LorviVel.LorviVel.Crear_Bd()
        Dim Tipos As New Dictionary(Of Double, String) From {{7, "double"}, {8, "date"}}
        For Each Campo As DataRow In Tabla("softsys.mdb", "Select * from FTablas").Rows
            Dim Columnas As DataTable = Tabla("DatsysNet.mdb", "PRAGMA table_info([" & CStr(Campo!Tabla) & "])")
            Dim Columna As DataRow = Columnas.Select("name = '" & CStr(Campo!Campo) & "'").Single()
            Dim Tipo As String = If(Tipos.ContainsKey(CDbl(Campo!Tipo)), Tipos(CDbl(Campo!Tipo)), "char(" & CDbl(Campo("Tamaño")) & ")")
            Assert.Equal(Tipo, CStr(Columna!type))
        Next
        For Each Indice As DataRow In Tabla("softsys.mdb", "Select * from FIndices").Rows
            Dim Claves As IEnumerable(Of String) = Tabla("DatsysNet.mdb", "PRAGMA table_info([" & CStr(Indice!Tabla) & "])").Rows.Cast(Of DataRow)().
                Where(Function(c) CLng(c!pk) > 0).OrderBy(Function(c) CLng(c!pk)).Select(Function(c) CStr(c!name))
            Assert.Equal(CStr(Indice!Clave).Split(","c).Select(Function(c) c.Trim()), Claves)
        Next
    End Sub

    ' The default operator 0 with code "000" and level 0 is made once, however many starts follow.
    <Fact>
    Public Sub Crear_Usuario_Defecto_makes_operator_0_once()
        LorviVel.LorviVel.Crear_Usuario_Defecto()
        LorviVel.LorviVel.Crear_Bd()
        LorviVel.LorviVel.Crear_Usuario_Defecto()
        Dim Usuarios As DataTable = Tabla("DatsysNet.mdb", "Select * from FUser")
        Assert.Equal(1, Usuarios.Rows.Count)
        Assert.Equal(0.0, CDbl(Usuarios.Rows(0)!xNumber))
        Assert.Equal("000", LorviVel.LorviVel.Desencriptar(CStr(Usuarios.Rows(0)!xPwd)))
        Assert.Equal("0", LorviVel.LorviVel.Desencriptar(CStr(Usuarios.Rows(0)!xLebel)))
    End Sub

    ' Captions and messages come from langsys in the language of FConfig: 3, Spanish.
    <Fact>
    Public Sub Mensaje_and_Cargar_Idioma_read_langsys()
        Assert.Equal("UU", LorviVel.LorviVel.Mensaje("Ctrl001", 317))
        Assert.Equal("Salir", LorviVel.LorviVel.Cargar_Idioma("Ctrl001", "MAS"))
        Assert.Equal("", LorviVel.LorviVel.Cargar_Idioma("Ctrl001", "No existe"))
    End Sub

    ' MUU: Ctrl004 saves the 30 accounts through an OleDbCommandBuilder: operator 0's changed name
    ' is an UPDATE of its row, and the other accounts are INSERTs, account 1 with its code and name.
    <Fact>
    Public Sub Ctrl004_updates_and_inserts_operators_through_the_command_builder()
        LorviVel.LorviVel.Crear_Usuario_Defecto()
        Using Operadores As New LorviVel.Ctrl004
            Operadores.Show()
            Application.DoEvents()
            Assert.Equal("000", Hallar(Operadores, "TextBox01").Text)
            Hallar(Operadores, "TextBox02").Text = "Ana"
            Hallar(Operadores, "TextBox03").Text = "123"
            Hallar(Operadores, "TextBox04").Text = "Luis"
            DirectCast(Hallar(Operadores, "Command3"), Button).PerformClick()
        End Using
        Dim Usuarios As DataTable = Tabla("DatsysNet.mdb", "Select * from FUser order by xNumber")
        Assert.Equal(30, Usuarios.Rows.Count)
        Assert.Equal("Ana", CStr(Usuarios.Rows(0)!xName))
        Assert.Equal("000", LorviVel.LorviVel.Desencriptar(CStr(Usuarios.Rows(0)!xPwd)))
        Assert.Equal("Luis", CStr(Usuarios.Rows(1)!xName))
        Assert.Equal("123", LorviVel.LorviVel.Desencriptar(CStr(Usuarios.Rows(1)!xPwd)))
    End Sub

    ' MUB: Ctrl022 deletes the movements of the chosen days, row by row through the command
    ' builder's DELETE, and keeps the others; once none is left, the sites' read pointers and the
    ' movement counter (FConfig 2) go back to 0.
    <Fact>
    Public Sub Ctrl022_deletes_the_movements_of_the_chosen_days()
        Ejecutar("DatsysNet.mdb", "Insert into FSites (xSite, xPointer) values (1, 5)")
        Ejecutar("DatsysNet.mdb", "Insert into FConfig (xCode, xVal1) values (2, 9)")
        For Each Fecha As String In {"2024-03-04 23:59:59", "2024-03-05 08:00:00", "2024-03-06 19:30:00", "2024-03-07 00:00:00"}
            Ejecutar("DatsysNet.mdb", "Insert into FMvtos (xSite, xDate, xTag, xDoor, xLine, xType) values (1, '" & Fecha & "', 7, 1, 1, 0)")
        Next
        Dim Borrar_Entre = Sub(Desde As Date, Hasta As Date)
                               Using Borrar As New LorviVel.Ctrl022
                                   Borrar.Show()
                                   Application.DoEvents()
                                   DirectCast(Hallar(Borrar, "DateTimePicker1"), DateTimePicker).Value = Desde
                                   DirectCast(Hallar(Borrar, "DateTimePicker2"), DateTimePicker).Value = Hasta
                                   Using Operador As New Conductor()
                                       DirectCast(Hallar(Borrar, "Command3"), Button).PerformClick()
                                   End Using
                               End Using
                           End Sub
        Dim Puntero = Function() CDbl(Tabla("DatsysNet.mdb", "Select xPointer from FSites").Rows(0)!xPointer)
        Borrar_Entre(New Date(2024, 3, 5), New Date(2024, 3, 6))
        Dim Quedan = Tabla("DatsysNet.mdb", "Select xDate from FMvtos order by xDate").Rows.Cast(Of DataRow)().Select(Function(r) CDate(r!xDate))
        Assert.Equal({New Date(2024, 3, 4, 23, 59, 59), New Date(2024, 3, 7)}, Quedan)
        Assert.Equal(5.0, Puntero())
        Borrar_Entre(New Date(2024, 3, 1), New Date(2024, 3, 31))
        Assert.Equal(0, Tabla("DatsysNet.mdb", "Select * from FMvtos").Rows.Count)
        Assert.Equal(0.0, Puntero())
        Assert.Equal(0.0, CDbl(Tabla("DatsysNet.mdb", "Select xVal1 from FConfig where xCode = 2").Rows(0)!xVal1))
    End Sub

    ' MUF: Ctrl041 lists the operator log-ins of the current month, a #date# range on FAccess.
    <Fact>
    Public Sub Ctrl041_lists_the_log_ins_of_the_current_month()
        Dim Mes As New Date(Now.Year, Now.Month, 1)
        For Each Acceso In {("antes", Mes.AddSeconds(-1)), ("primero", Mes), ("ultimo", Mes.AddMonths(1).AddSeconds(-1)), ("despues", Mes.AddMonths(1))}
            Ejecutar("DatsysNet.mdb", "Insert into FAccess (XUsr, XDateI, XDateF) values ('" & Acceso.Item1 & "', '" &
                     Format(Acceso.Item2, "yyyy-MM-dd HH:mm:ss") & "', '" & Format(Acceso.Item2.AddMinutes(5), "yyyy-MM-dd HH:mm:ss") & "')")
        Next
        Ejecutar("DatsysNet.mdb", "Insert into FConfig (xCode, xVal1, xVal2) values (1, 3, 0), (3, 10, 10)")
        LorviVel.LorviVel.Cargar_Parametros()
        Using Accesos As New LorviVel.Ctrl041
            Accesos.Show()
            Application.DoEvents()
            Dim Filas = DirectCast(Hallar(Accesos, "DataGrid1"), DataGridView).Rows.Cast(Of DataGridViewRow)().
                Select(Function(f) CStr(f.Cells(0).Value)).Where(Function(u) u <> "")
            Assert.Equal({"primero", "ultimo"}, Filas)
        End Using
    End Sub

    ' MUC: Ctrl001.Reparar keeps two copies, deletes the database and compacts the copy back through
    ' JRO.JetEngine; the data is all there afterwards.
    <Fact>
    Public Sub Reparar_compacts_the_database_keeping_its_data()
        LorviVel.LorviVel.Crear_Usuario_Defecto()
        Ejecutar("DatsysNet.mdb", "Insert into FTag (xTag, xName) values (12, 'José')")
        Using Principal As New LorviVel.Ctrl001
            Using Operador As New Conductor() With {.Respuesta = DialogResult.Yes}
                GetType(LorviVel.Ctrl001).GetMethod("Reparar", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Principal, Nothing)
            End Using
        End Using
        Assert.True(File.Exists("DatsysNet.Bak"))
        Assert.Equal(1, Tabla("DatsysNet.mdb", "Select * from FUser").Rows.Count)
        Assert.Equal("José", CStr(Tabla("DatsysNet.mdb", "Select xName from FTag where xTag = 12").Rows(0)!xName))
    End Sub

End Class
