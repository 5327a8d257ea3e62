' Stand-in for System.Data.OleDb with the Jet engine (Microsoft.Jet.OLEDB.4.0): Mono's OleDb throws on
' every constructor and there is no Jet here. The .mdb files are SQLite files under their old names;
' these classes hand the work to SQLite through Mono.Data.Sqlite, and Jet.vb turns the Jet SQL that
' the programs send into SQLite SQL. Only the members that the programs call.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        [Date] = 7
    End Enum

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Public Class OleDbConnection
        Inherits Global.System.Data.Common.DbConnection

        Private Cadena As String = ""
        Friend Sqlite As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Cadena = connectionString
        End Sub

        ''' <summary>
        ''' Any text is kept as it stands, even while open, and the SQLite file already open stays
        ''' the same. OleDbConnection parses the string, throws ArgumentException when it is
        ''' malformed and refuses the change while open.
        ''' </summary>
        Public Overrides Property ConnectionString As String
            Get
                Return Cadena
            End Get
            Set(ByVal value As String)
                Cadena = value
            End Set
        End Property

        ' The file named by Data Source, backslashes and all, relative to the working directory.
        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Jet.Origen(Cadena)
            End Get
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' This is SQLite's version, open or closed. OleDbConnection gives the provider's version
        ''' and throws InvalidOperationException while closed.
        ''' </summary>
        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return SqliteConnection.SQLiteVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return If(Sqlite Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        ''' <summary>
        ''' A missing file gives FileNotFoundException, where the Jet provider throws
        ''' OleDbException. Neither this nor Close raises StateChange, unlike OleDbConnection.
        ''' </summary>
        Public Overrides Sub Open()
            If Sqlite IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            Dim Archivo As String = Jet.Ruta(DataSource)
            If Not IO.File.Exists(Archivo) Then Throw New IO.FileNotFoundException("Could not find file '" & DataSource & "'.", Archivo)
            Jet.Registrar_Funciones()
            Sqlite = New SqliteConnection("Data Source=" & Archivo)
            Sqlite.Open()
        End Sub

        Public Overrides Sub Close()
            If Sqlite Is Nothing Then Exit Sub
            Sqlite.Dispose()
            Sqlite = Nothing
        End Sub

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Throw New NotSupportedException()
        End Sub

        ''' <summary>
        ''' On a closed connection Sqlite is Nothing, so this throws NullReferenceException, where
        ''' OleDbConnection throws InvalidOperationException.
        ''' </summary>
        Public Shadows Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Me, Sqlite.BeginTransaction())
        End Function

        ''' <summary>
        ''' isolationLevel is ignored; OleDbConnection passes it to the provider.
        ''' </summary>
        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            Return BeginTransaction()
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand("", Me)
        End Function

        ' The table list (TABLE_NAME, TABLE_TYPE) of the user tables: the only schema the programs ask for.
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            ' schema and restrictions are ignored and only two columns come back. OleDbConnection
            ' returns the rowset the Guid names, with more columns, filtered by restrictions, and
            ' lists views and system tables as well.
            Dim Tabla As New DataTable("Tables")
            Using Orden As SqliteCommand = Sqlite.CreateCommand()
                Orden.CommandText = "Select name as TABLE_NAME, 'TABLE' as TABLE_TYPE from sqlite_master Where type = 'table' and name not like 'sqlite%' Order by name"
                Using Lector As SqliteDataReader = Orden.ExecuteReader()
                    Tabla.Load(Lector)
                End Using
            End Using
            Return Tabla
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

    End Class

    Public Class OleDbTransaction
        Inherits DbTransaction

        Private Conexion As OleDbConnection
        Friend Sqlite As SqliteTransaction

        Friend Sub New(ByVal connection As OleDbConnection, ByVal transaccion As SqliteTransaction)
            Conexion = connection
            Sqlite = transaccion
        End Sub

        Protected Overrides ReadOnly Property DbConnection As Global.System.Data.Common.DbConnection
            Get
                Return Conexion
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return Sqlite.IsolationLevel
            End Get
        End Property

        ' A transaction that has ended belongs to no connection any more, as in ADO.NET.
        Public Overrides Sub Commit()
            Sqlite.Commit()
            Conexion = Nothing
        End Sub

        Public Overrides Sub Rollback()
            Sqlite.Rollback()
            Conexion = Nothing
        End Sub

    End Class

    Public Class OleDbCommand
        Inherits DbCommand

        Private Texto As String = ""
        Private Conexion As OleDbConnection
        Private Transaccion As OleDbTransaction
        Private ReadOnly Parametros As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String)
            Texto = cmdText
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            Texto = cmdText
            Conexion = connection
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return Texto
            End Get
            Set(ByVal value As String)
                Texto = value
            End Set
        End Property

        Public Overrides Property CommandTimeout As Integer = 30
        ''' <summary>
        ''' CommandType is kept but never read, so StoredProcedure and TableDirect text runs as
        ''' plain SQL.
        ''' </summary>
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.None

        Public Shadows Property Connection As OleDbConnection
            Get
                Return Conexion
            End Get
            Set(ByVal value As OleDbConnection)
                Conexion = value
            End Set
        End Property

        Protected Overrides Property DbConnection As Global.System.Data.Common.DbConnection
            Get
                Return Conexion
            End Get
            Set(ByVal value As Global.System.Data.Common.DbConnection)
                Conexion = DirectCast(value, OleDbConnection)
            End Set
        End Property

        Public Shadows Property Transaction As OleDbTransaction
            Get
                Return Transaccion
            End Get
            Set(ByVal value As OleDbTransaction)
                Transaccion = value
            End Set
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return Transaccion
            End Get
            Set(ByVal value As DbTransaction)
                Transaccion = DirectCast(value, OleDbTransaction)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return Parametros
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return Parametros
            End Get
        End Property

        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter()
        End Function

        ' The SQLite command that does the work: the translated text and the ? parameters in order.
        Friend Function Orden_Sqlite(ByVal Sql As String) As SqliteCommand
            If Conexion Is Nothing OrElse Conexion.Sqlite Is Nothing Then Throw New InvalidOperationException("ExecuteNonQuery requires an open connection.")
            Dim Orden As SqliteCommand = Conexion.Sqlite.CreateCommand()
            Orden.CommandText = Sql
            Orden.CommandTimeout = CommandTimeout
            ' There is no check that a command on a connection with a pending transaction has that
            ' transaction set; OleDbCommand throws InvalidOperationException then, while here the
            ' statement runs inside the SQLite transaction anyway.
            If Transaccion IsNot Nothing Then Orden.Transaction = Transaccion.Sqlite
            For Each Parametro As OleDbParameter In Parametros
                Orden.Parameters.Add(New SqliteParameter() With {.Value = Jet.Valor_Sqlite(Parametro.Value)})
            Next
            Return Orden
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Return Jet.Ejecutar(Me)
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using Lector As DbDataReader = ExecuteDbDataReader(CommandBehavior.Default)
                If Lector.Read() Then Return Lector.GetValue(0)
                Return Nothing
            End Using
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Return Orden_Sqlite(Jet.Traducir(Texto)).ExecuteReader(behavior)
        End Function

    End Class

    Public Class OleDbParameter
        Inherits DbParameter

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            Me.Value = value
        End Sub

        Public Sub New(ByVal name As String, ByVal dataType As OleDbType)
            ParameterName = name
            OleDbType = dataType
        End Sub

        ''' <summary>
        ''' OleDbType and DbType are separate values here; in OleDbParameter, setting one sets the
        ''' other.
        ''' </summary>
        Public Property OleDbType As OleDbType
        Public Overrides Property DbType As DbType
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String = ""
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object

        Public Overrides Sub ResetDbType()
        End Sub

    End Class

    Public Class OleDbParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly Lista As New List(Of OleDbParameter)

        Public Overloads Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType) As OleDbParameter
            Dim Parametro As New OleDbParameter(parameterName, oleDbType)
            Lista.Add(Parametro)
            Return Parametro
        End Function

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim Parametro As New OleDbParameter(parameterName, value)
            Lista.Add(Parametro)
            Return Parametro
        End Function

        ''' <summary>
        ''' Nothing is added as it is, and a parameter can sit in two collections;
        ''' OleDbParameterCollection throws ArgumentNullException and ArgumentException for these.
        ''' </summary>
        Public Overrides Function Add(ByVal value As Object) As Integer
            Lista.Add(DirectCast(value, OleDbParameter))
            Return Lista.Count - 1
        End Function

        Public Overrides Sub AddRange(ByVal values As Array)
            For Each Parametro As Object In values
                Add(Parametro)
            Next
        End Sub

        Public Overrides Sub Clear()
            Lista.Clear()
        End Sub

        Public Overrides Function Contains(ByVal value As Object) As Boolean
            Return Lista.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function Contains(ByVal value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
            DirectCast(Lista, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return Lista.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return Lista
            End Get
        End Property

        Public Overrides Function GetEnumerator() As IEnumerator
            Return Lista.GetEnumerator()
        End Function

        Protected Overrides Function GetParameter(ByVal index As Integer) As DbParameter
            Return Lista(index)
        End Function

        ''' <summary>
        ''' An unknown name gives IndexOf -1 and so ArgumentOutOfRangeException, here and in
        ''' RemoveAt and SetParameter by name; OleDbParameterCollection throws
        ''' IndexOutOfRangeException.
        ''' </summary>
        Protected Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
            Return Lista(IndexOf(parameterName))
        End Function

        Public Overrides Function IndexOf(ByVal value As Object) As Integer
            Return Lista.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function IndexOf(ByVal parameterName As String) As Integer
            Return Lista.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
            Lista.Insert(index, DirectCast(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(ByVal value As Object)
            Lista.Remove(DirectCast(value, OleDbParameter))
        End Sub

        Public Overrides Sub RemoveAt(ByVal index As Integer)
            Lista.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(ByVal parameterName As String)
            Lista.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
            Lista(index) = DirectCast(value, OleDbParameter)
        End Sub

        Protected Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
            Lista(IndexOf(parameterName)) = DirectCast(value, OleDbParameter)
        End Sub

    End Class

    Public Class OleDbDataAdapter
        Inherits DbDataAdapter

        ' The command builder that supplies the commands the adapter lacks listens here.
        Friend Event Actualizando(ByVal e As RowUpdatingEventArgs)

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Shadows Property SelectCommand As OleDbCommand
            Get
                Return DirectCast(MyBase.SelectCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.SelectCommand = value
            End Set
        End Property

        Public Shadows Property InsertCommand As OleDbCommand
            Get
                Return DirectCast(MyBase.InsertCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.InsertCommand = value
            End Set
        End Property

        Public Shadows Property UpdateCommand As OleDbCommand
            Get
                Return DirectCast(MyBase.UpdateCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.UpdateCommand = value
            End Set
        End Property

        Public Shadows Property DeleteCommand As OleDbCommand
            Get
                Return DirectCast(MyBase.DeleteCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.DeleteCommand = value
            End Set
        End Property

        ''' <summary>
        ''' The event is Friend, so rows reach only the command builder; OleDbDataAdapter has public
        ''' RowUpdating and RowUpdated events.
        ''' </summary>
        Protected Overrides Sub OnRowUpdating(ByVal value As RowUpdatingEventArgs)
            RaiseEvent Actualizando(value)
        End Sub

    End Class

    ' Builds the INSERT, UPDATE and DELETE of a one-table SELECT from its primary key, as Jet's does.
    Public Class OleDbCommandBuilder
        Inherits DbCommandBuilder

        Public Sub New()
            QuotePrefix = "["
            QuoteSuffix = "]"
        End Sub

        Public Sub New(ByVal adapter As OleDbDataAdapter)
            Me.New()
            DataAdapter = adapter
        End Sub

        Public Shadows Property DataAdapter As OleDbDataAdapter
            Get
                Return DirectCast(MyBase.DataAdapter, OleDbDataAdapter)
            End Get
            Set(ByVal value As OleDbDataAdapter)
                MyBase.DataAdapter = value
            End Set
        End Property

        Public Shadows Function GetInsertCommand() As OleDbCommand
            Return DirectCast(MyBase.GetInsertCommand(), OleDbCommand)
        End Function

        Public Shadows Function GetUpdateCommand() As OleDbCommand
            Return DirectCast(MyBase.GetUpdateCommand(), OleDbCommand)
        End Function

        Public Shadows Function GetDeleteCommand() As OleDbCommand
            Return DirectCast(MyBase.GetDeleteCommand(), OleDbCommand)
        End Function

        ''' <summary>
        ''' Empty, so built parameters carry no provider type; OleDbCommandBuilder sets OleDbType,
        ''' precision and scale from the schema row.
        ''' </summary>
        Protected Overrides Sub ApplyParameterInfo(ByVal parameter As DbParameter, ByVal row As DataRow, ByVal statementType As StatementType, ByVal whereClause As Boolean)
        End Sub

        Protected Overrides Function GetParameterName(ByVal parameterOrdinal As Integer) As String
            Return "p" & parameterOrdinal
        End Function

        Protected Overrides Function GetParameterName(ByVal parameterName As String) As String
            Return "@" & parameterName
        End Function

        Protected Overrides Function GetParameterPlaceholder(ByVal parameterOrdinal As Integer) As String
            Return "?"
        End Function

        ' Called once when the adapter is set and once when it is let go.
        Protected Overrides Sub SetRowUpdatingHandler(ByVal adapter As DbDataAdapter)
            Dim Adaptador As OleDbDataAdapter = DirectCast(adapter, OleDbDataAdapter)
            If adapter Is MyBase.DataAdapter Then
                RemoveHandler Adaptador.Actualizando, AddressOf RowUpdatingHandler
            Else
                AddHandler Adaptador.Actualizando, AddressOf RowUpdatingHandler
            End If
        End Sub

    End Class

End Namespace
