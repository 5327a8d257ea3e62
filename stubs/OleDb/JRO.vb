' Stand-in for JRO.JetEngine (Jet and Replication Objects), reached through CreateObject("JRO.JetEngine"):
' CompactDatabase writes a compacted copy of one database file to a new file, as SQLite's VACUUM INTO
' does for the SQLite files of the Jet stand-in (OleDb.vb).
Imports Mono.Data.Sqlite

Namespace Global.JRO

    <Runtime.InteropServices.ProgId("JRO.JetEngine")>
    Public Class JetEngine

        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String)
            Dim Origen As String = Global.System.Data.OleDb.Jet.Ruta(Global.System.Data.OleDb.Jet.Origen(SourceConnection))
            Dim Destino As String = Global.System.Data.OleDb.Jet.Ruta(Global.System.Data.OleDb.Jet.Origen(Destconnection))
            If Not IO.File.Exists(Origen) Then Throw New IO.FileNotFoundException("Could not find file '" & Origen & "'.", Origen)
            If IO.File.Exists(Destino) Then Throw New InvalidOperationException("Database already exists.")
            Using Conexion As New SqliteConnection("Data Source=" & Origen)
                Conexion.Open()
                Using Orden As SqliteCommand = Conexion.CreateCommand()
                    Orden.CommandText = "VACUUM INTO ?"
                    Orden.Parameters.Add(New SqliteParameter() With {.Value = Destino})
                    Orden.ExecuteNonQuery()
                End Using
            End Using
        End Sub

    End Class

End Namespace
