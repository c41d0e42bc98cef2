' Stand-in for SQL Server Compact (System.Data.SqlServerCe), which is Windows-only: its classes hand on
' to Microsoft.Data.Sqlite, so an .sdf database is an SQLite file.
Imports Microsoft.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeConnection
        Inherits SqliteConnection

        Public Sub New(ByVal connectionString As String)
            MyBase.New(connectionString)
        End Sub
    End Class

    Public Class SqlCeCommand
        Inherits SqliteCommand

        Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection)
            MyBase.New(commandText, connection)
        End Sub
    End Class

End Namespace
