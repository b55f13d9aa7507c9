Imports System.IO
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A new folder for one test, holding an internal database made from the program's schema. The
''' folder is the working directory, as the program expects, and the error log goes into it.
''' </summary>
Public Class Workspace
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "dbsync-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
        Run("DBSync.mdb", File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DBSync.sql")))
        DBSyncConnStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=.\DBSync.mdb;Persist Security Info=False"
        LogDir = Folder & "\ErrorLog\"
        TaskSyncInfo = {}
    End Sub

    ''' <summary>Runs SQL on a database file in the folder, making the file if it is new.</summary>
    Public Function Run(ByVal DatabaseFile As String, ByVal Sql As String) As Object
        Using Connection As New SqliteConnection("Data Source=" & Path.Combine(Folder, DatabaseFile))
            Connection.Open()
            Using Command As New SqliteCommand(Sql, Connection)
                Return Command.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Function ErrorLog() As String
        Dim LogFolder As String = Path.Combine(Folder, "ErrorLog")
        If Not Directory.Exists(LogFolder) Then Return ""
        Return String.Join("", Directory.GetFiles(LogFolder).Select(Function(f) File.ReadAllText(f)))
    End Function
End Class
