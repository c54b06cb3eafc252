' Stand-in for ADOX (COM, Jet OLEDB): creates the database named by "Data Source=" as a SQLite
' file, made by SQLite itself through Mono.Data.Sqlite. Only the member SQL_engine calls.
Imports Mono.Data.Sqlite

Namespace ADOX

    Public Class Catalog
        Public Sub Create(ByVal ConnectionString As String)
            Using db As New SqliteConnection("Data Source=" & ADODB.Connection.DataSource(ConnectionString))
                db.Open()
            End Using
        End Sub
    End Class

End Namespace
