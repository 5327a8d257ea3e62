' Part of the stand-in for the Jet engine (see OleDb.vb): turns the Jet SQL that the programs send into
' SQLite SQL (#date# literals, Delete * from, IsNull and Left, which are SQLite keywords), runs the Jet
' statements that SQLite lacks (ALTER TABLE .. ADD PRIMARY KEY, SELECT * INTO t IN file, INSERT INTO t
' IN file SELECT *) and gives SQLite the Jet functions that queries use. Dates are stored as text,
' yyyy-MM-dd HH:mm:ss, so they sort and compare as dates.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class Jet

        Friend Const FORMATO_FECHA As String = "yyyy-MM-dd HH:mm:ss"
        Private Shared Funciones_Registradas As Boolean

        ' The Data Source of a connection string.
        Friend Shared Function Origen(ByVal Cadena As String) As String
            Dim Partes As New Common.DbConnectionStringBuilder
            Partes.ConnectionString = Cadena
            If Not Partes.ContainsKey("Data Source") Then Return ""
            Return CStr(Partes("Data Source"))
        End Function

        ' A Data Source or IN file as this machine has it: backslashes become slashes, and each part
        ' of a relative path takes the spelling of the file or folder that differs from it only in case.
        Friend Shared Function Ruta(ByVal Archivo As String) As String
            Dim Nombre As String = Archivo.Trim().Replace("\"c, "/"c)
            If IO.Path.IsPathRooted(Nombre) Then Return Nombre
            Dim Resultado As String = IO.Directory.GetCurrentDirectory()
            For Each Parte As String In Nombre.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
                If Parte <> "." AndAlso Parte <> ".." AndAlso IO.Directory.Exists(Resultado) Then
                    Dim Nombres As String() = IO.Directory.GetFileSystemEntries(Resultado).Select(Function(e) IO.Path.GetFileName(e)).ToArray()
                    If Not Nombres.Contains(Parte) Then
                        Parte = If(Nombres.FirstOrDefault(Function(n) String.Equals(n, Parte, StringComparison.OrdinalIgnoreCase)), Parte)
                    End If
                End If
                Resultado = IO.Path.Combine(Resultado, Parte)
            Next
            Return Resultado
        End Function

        ' A parameter value as SQLite keeps it: dates as text in FORMATO_FECHA.
        Friend Shared Function Valor_Sqlite(ByVal Valor As Object) As Object
            If Valor Is Nothing Then Return DBNull.Value
            If TypeOf Valor Is Date Then Return CDate(Valor).ToString(FORMATO_FECHA, CultureInfo.InvariantCulture)
            Return Valor
        End Function

        Friend Shared Function Traducir(ByVal Sql As String) As String
            ' Odd pieces are the '...' literals, which stay as they are.
            Dim Piezas As String() = Regex.Split(Sql, "('(?:[^']|'')*')")
            For I As Integer = 0 To Piezas.Length - 1 Step 2
                Piezas(I) = Regex.Replace(Piezas(I), "#([^#]*)#", Function(m) "'" & Fecha_Jet(m.Groups(1).Value).ToString(FORMATO_FECHA, CultureInfo.InvariantCulture) & "'")
                Piezas(I) = Regex.Replace(Piezas(I), "\b(IsNull|Left)\s*\(", "[$1](", RegexOptions.IgnoreCase)
            Next
            Piezas(0) = Regex.Replace(Piezas(0), "^\s*Delete\s+\*\s+From\b", "Delete from", RegexOptions.IgnoreCase)
            Return String.Join("", Piezas)
        End Function

        ' A #...# literal: month first (m-d-y or m/d/y), day first when the month can't be one,
        ' year first when it has four digits; an optional time, with AM/PM or not.
        Private Shared Function Fecha_Jet(ByVal Texto As String) As Date
            Dim M As Match = Regex.Match(Texto, "^\s*(\d{1,4})[-/.](\d{1,2})[-/.](\d{1,4})(?:\s+(\d{1,2}):(\d{1,2})(?::(\d{1,2}))?\s*([AaPp][Mm])?)?\s*$")
            If Not M.Success Then Throw New InvalidOperationException("Syntax error in date in query expression '#" & Texto & "#'.")
            Dim A As Integer = CInt(M.Groups(1).Value), B As Integer = CInt(M.Groups(2).Value), C As Integer = CInt(M.Groups(3).Value)
            Dim Anio, Mes, Dia As Integer
            If M.Groups(1).Value.Length = 4 Then
                Anio = A : Mes = B : Dia = C
            ElseIf A > 12 Then
                Dia = A : Mes = B : Anio = C
            Else
                Mes = A : Dia = B : Anio = C
            End If
            If M.Groups(3).Value.Length <= 2 AndAlso M.Groups(1).Value.Length <> 4 Then Anio += If(Anio < 30, 2000, 1900)
            Dim Hora As Integer = If(M.Groups(4).Success, CInt(M.Groups(4).Value), 0)
            If M.Groups(7).Success Then Hora = Hora Mod 12 + If(M.Groups(7).Value.ToUpper() = "PM", 12, 0)
            Return New Date(Anio, Mes, Dia, Hora, If(M.Groups(5).Success, CInt(M.Groups(5).Value), 0), If(M.Groups(6).Success, CInt(M.Groups(6).Value), 0))
        End Function

        ' A value from SQLite read as a date: the stored text, or any text or value that converts.
        Friend Shared Function Fecha(ByVal Valor As Object) As Date
            Dim Resultado As Date
            If TypeOf Valor Is String AndAlso Date.TryParseExact(CStr(Valor), FORMATO_FECHA, CultureInfo.InvariantCulture, DateTimeStyles.None, Resultado) Then Return Resultado
            Return CDate(Valor)
        End Function

        Friend Shared Function Ejecutar(ByVal Orden As OleDbCommand) As Integer
            Dim Sql As String = Orden.CommandText
            Dim M As Match = Regex.Match(Sql, "^\s*Alter\s+Table\s+(\w+)\s+Add\s+Primary\s+Key\s*\(([^)]*)\)\s*$", RegexOptions.IgnoreCase)
            If M.Success Then Return Poner_Clave(Orden, M.Groups(1).Value, M.Groups(2).Value)
            M = Regex.Match(Sql, "^\s*Select\s+\*\s+Into\s+(\w+)\s+In\s+('[^']*'|\S+)\s+From\s+(\w+)\s*$", RegexOptions.IgnoreCase)
            If M.Success Then Return Copiar_Tabla(Orden, M.Groups(3).Value, M.Groups(2).Value, M.Groups(1).Value, True)
            M = Regex.Match(Sql, "^\s*Insert\s+Into\s+(\w+)\s+In\s+('[^']*'|\S+)\s+Select\s+\*\s+From\s+(\w+)\s*$", RegexOptions.IgnoreCase)
            If M.Success Then Return Copiar_Tabla(Orden, M.Groups(3).Value, M.Groups(2).Value, M.Groups(1).Value, False)
            Using Comando As SqliteCommand = Orden.Orden_Sqlite(Traducir(Sql))
                Return Comando.ExecuteNonQuery()
            End Using
        End Function

        Private Shared Function Sentencia(ByVal Orden As OleDbCommand, ByVal Sql As String, ByVal ParamArray Valores As Object()) As Integer
            Using Comando As SqliteCommand = Orden.Connection.Sqlite.CreateCommand()
                Comando.CommandText = Sql
                For Each Valor As Object In Valores
                    Comando.Parameters.Add(New SqliteParameter() With {.Value = Valor})
                Next
                Return Comando.ExecuteNonQuery()
            End Using
        End Function

        ' Name, declared type and key flag of each column of a table, in order.
        Private Shared Function Columnas(ByVal Orden As OleDbCommand, ByVal Base As String, ByVal Tabla As String) As List(Of String())
            Dim Lista As New List(Of String())
            Using Comando As SqliteCommand = Orden.Connection.Sqlite.CreateCommand()
                Comando.CommandText = "PRAGMA " & Base & ".table_info([" & Tabla & "])"
                Using Lector As SqliteDataReader = Comando.ExecuteReader()
                    While Lector.Read()
                        Lista.Add(New String() {CStr(Lector("name")), CStr(Lector("type")), CStr(Lector("pk"))})
                    End While
                End Using
            End Using
            If Lista.Count = 0 Then Throw New InvalidOperationException("The Microsoft Jet database engine cannot find the input table or query '" & Tabla & "'.")
            Return Lista
        End Function

        Private Shared Function Definicion(ByVal Lista As List(Of String())) As String
            Return String.Join(", ", Lista.Select(Function(c) "[" & c(0) & "] " & c(1)))
        End Function

        ' SQLite has no ALTER TABLE .. ADD PRIMARY KEY: the table is made again with the key.
        Private Shared Function Poner_Clave(ByVal Orden As OleDbCommand, ByVal Tabla As String, ByVal Claves As String) As Integer
            Dim Lista As List(Of String()) = Columnas(Orden, "main", Tabla)
            If Lista.Any(Function(c) c(2) <> "0") Then Throw New InvalidOperationException("Table '" & Tabla & "' already has a primary key.")
            Sentencia(Orden, "SAVEPOINT jet_clave")
            Try
                Sentencia(Orden, "CREATE TABLE [jet_clave] (" & Definicion(Lista) & ", PRIMARY KEY (" & Claves & "))")
                Sentencia(Orden, "INSERT INTO [jet_clave] SELECT * FROM [" & Tabla & "]")
                Sentencia(Orden, "DROP TABLE [" & Tabla & "]")
                Sentencia(Orden, "ALTER TABLE [jet_clave] RENAME TO [" & Tabla & "]")
                Sentencia(Orden, "RELEASE jet_clave")
            Catch
                Sentencia(Orden, "ROLLBACK TO jet_clave")
                Sentencia(Orden, "RELEASE jet_clave")
                Throw
            End Try
            Return 0
        End Function

        ' SELECT * INTO Destino IN file FROM Origen makes the table in that file with Origen's columns;
        ' INSERT INTO Destino IN file SELECT * FROM Origen fills the file's table by column name.
        Private Shared Function Copiar_Tabla(ByVal Orden As OleDbCommand, ByVal Origen As String, ByVal Archivo As String, ByVal Destino As String, ByVal Crear As Boolean) As Integer
            Dim Lista As List(Of String()) = Columnas(Orden, "main", Origen)
            Sentencia(Orden, "ATTACH DATABASE ? AS jet_externa", Ruta(Archivo.Trim("'"c)))
            Try
                If Crear Then
                    Sentencia(Orden, "CREATE TABLE jet_externa.[" & Destino & "] (" & Definicion(Lista) & ")")
                Else
                    Dim Campos As List(Of String()) = Columnas(Orden, "jet_externa", Destino)
                    Lista = Lista.Where(Function(c) Campos.Any(Function(d) String.Equals(c(0), d(0), StringComparison.OrdinalIgnoreCase))).ToList()
                End If
                Dim Nombres As String = String.Join(", ", Lista.Select(Function(c) "[" & c(0) & "]"))
                Return Sentencia(Orden, "INSERT INTO jet_externa.[" & Destino & "] (" & Nombres & ") SELECT " & Nombres & " FROM main.[" & Origen & "]")
            Finally
                Sentencia(Orden, "DETACH DATABASE jet_externa")
            End Try
        End Function

        Friend Shared Sub Registrar_Funciones()
            If Funciones_Registradas Then Exit Sub
            For Each Clase As Type In {GetType(Funcion_Mid), GetType(Funcion_Left), GetType(Funcion_IsNull), GetType(Funcion_IsDate), GetType(Funcion_CVDate),
                                       GetType(Funcion_Year), GetType(Funcion_Month), GetType(Funcion_Day), GetType(Funcion_Hour), GetType(Funcion_Minute), GetType(Funcion_Second)}
                SqliteFunction.RegisterFunction(Clase)
            Next
            Funciones_Registradas = True
        End Sub

        Private Shared Function Nulo(ByVal Valor As Object) As Boolean
            Return Valor Is Nothing OrElse IsDBNull(Valor)
        End Function

        Friend Shared Function Parte_Fecha(ByVal Valor As Object, ByVal Intervalo As DateInterval) As Object
            If Nulo(Valor) Then Return DBNull.Value
            Return CLng(DatePart(Intervalo, Fecha(Valor)))
        End Function

        <SqliteFunction(Name:="Mid", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Friend Class Funcion_Mid
            Inherits SqliteFunction
            Public Overrides Function Invoke(ByVal args() As Object) As Object
                If Nulo(args(0)) Then Return DBNull.Value
                If args.Length = 2 Then Return Strings.Mid(CStr(args(0)), CInt(args(1)))
                Return Strings.Mid(CStr(args(0)), CInt(args(1)), CInt(args(2)))
            End Function
        End Class

        <SqliteFunction(Name:="Left", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Friend Class Funcion_Left
            Inherits SqliteFunction
            Public Overrides Function Invoke(ByVal args() As Object) As Object
                If Nulo(args(0)) Then Return DBNull.Value
                Return Strings.Left(CStr(args(0)), CInt(args(1)))
            End Function
        End Class

        <SqliteFunction(Name:="IsNull", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class Funcion_IsNull
            Inherits SqliteFunction
            ''' <summary>
            ''' IsNull gives 1 for true and 0 for false, where Jet gives -1 for true, so a query
            ''' that tests the result against -1 sees false here.
            ''' </summary>
            Public Overrides Function Invoke(ByVal args() As Object) As Object
                Return If(Nulo(args(0)), 1L, 0L)
            End Function
        End Class

        <SqliteFunction(Name:="IsDate", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class Funcion_IsDate
            Inherits SqliteFunction
            ''' <summary>
            ''' True is 1 here, as with IsNull, where Jet gives -1.
            ''' </summary>
            Public Overrides Function Invoke(ByVal args() As Object) As Object
                Return If(TypeOf args(0) Is String AndAlso IsDate(args(0)), 1L, 0L)
            End Function
        End Class

        <SqliteFunction(Name:="CVDate", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class Funcion_CVDate
            Inherits SqliteFunction
            Public Overrides Function Invoke(ByVal args() As Object) As Object
                If Nulo(args(0)) Then Return DBNull.Value
                Return Fecha(args(0)).ToString(FORMATO_FECHA, CultureInfo.InvariantCulture)
            End Function
        End Class

        <SqliteFunction(Name:="Year", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class Funcion_Year
            Inherits SqliteFunction
            Public Overrides Function Invoke(ByVal args() As Object) As Object
                Return Parte_Fecha(args(0), DateInterval.Year)
            End Function
        End Class

        <SqliteFunction(Name:="Month", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class Funcion_Month
            Inherits SqliteFunction
            Public Overrides Function Invoke(ByVal args() As Object) As Object
                Return Parte_Fecha(args(0), DateInterval.Month)
            End Function
        End Class

        <SqliteFunction(Name:="Day", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class Funcion_Day
            Inherits SqliteFunction
            Public Overrides Function Invoke(ByVal args() As Object) As Object
                Return Parte_Fecha(args(0), DateInterval.Day)
            End Function
        End Class

        <SqliteFunction(Name:="Hour", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class Funcion_Hour
            Inherits SqliteFunction
            Public Overrides Function Invoke(ByVal args() As Object) As Object
                Return Parte_Fecha(args(0), DateInterval.Hour)
            End Function
        End Class

        <SqliteFunction(Name:="Minute", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class Funcion_Minute
            Inherits SqliteFunction
            Public Overrides Function Invoke(ByVal args() As Object) As Object
                Return Parte_Fecha(args(0), DateInterval.Minute)
            End Function
        End Class

        <SqliteFunction(Name:="Second", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Friend Class Funcion_Second
            Inherits SqliteFunction
            Public Overrides Function Invoke(ByVal args() As Object) As Object
                Return Parte_Fecha(args(0), DateInterval.Second)
            End Function
        End Class

    End Class

End Namespace
