' Stand-in for the Access OLE DB provider (a Windows DLL, not to be had here). It opens the
' connection string's data source as a SQLite file through Mono.Data.Sqlite, so the program's own
' SQL and its positional ? parameters run unchanged.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection

        Private ReadOnly Connection As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim dataSource As String = Regex.Match(connectionString, "data source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value.Trim()
            ' The program joins the path with "\"; map it as MONO_IOMAP does for File.Copy.
            If Path.DirectorySeparatorChar <> "\"c Then
                dataSource = dataSource.Replace("\"c, Path.DirectorySeparatorChar)
            End If
            Connection = New SqliteConnection("Data Source=" & dataSource & ";FailIfMissing=True")
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return Connection.State
            End Get
        End Property

        Public Sub Open()
            Connection.Open()
        End Sub

        Public Sub Close()
            Connection.Close()
        End Sub

        Public Function CreateCommand() As IDbCommand
            Return Connection.CreateCommand()
        End Function

    End Class

End Namespace
