' Stand-in for ADOX.Catalog (Microsoft ADO Ext. for DDL), reached through CreateObject("ADOX.Catalog"):
' Create makes the empty database file that the connection string's Data Source names, a SQLite file
' as the Jet stand-in (OleDb.vb) reads it.
Imports Mono.Data.Sqlite

Namespace Global.ADOX

    <Runtime.InteropServices.ProgId("ADOX.Catalog")>
    Public Class Catalog

        Public Function Create(ByVal ConnectString As String) As Object
            Dim Archivo As String = Global.System.Data.OleDb.Jet.Ruta(Global.System.Data.OleDb.Jet.Origen(ConnectString))
            If IO.File.Exists(Archivo) Then Throw New InvalidOperationException("Database already exists.")
            Using Conexion As New SqliteConnection("Data Source=" & Archivo)
                Conexion.Open()
                Using Orden As SqliteCommand = Conexion.CreateCommand()
                    Orden.CommandText = "VACUUM"
                    Orden.ExecuteNonQuery()
                End Using
            End Using
            Return Nothing
        End Function

    End Class

End Namespace
