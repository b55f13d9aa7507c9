Imports System.IO
Imports System.Reflection
Imports System.Threading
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

    ''' <summary>
    ''' Makes source.mdb and target.mdb with a table T and saves task 1 between them, mapping ID
    ''' (the key), Name and Data. T has no key of its own, so it can hold duplicate and null IDs.
    ''' </summary>
    Public Sub AddTask(ByVal SyncStyle As Integer, ByVal SyncInsert As Integer, ByVal SyncDelete As Integer, ByVal SyncUpdate As Integer, ByVal SourceRows As String, ByVal TargetRows As String)
        Run("source.mdb", "create table T (ID INTEGER, Name VARCHAR(50), Data BLOB); " & SourceRows)
        Run("target.mdb", "create table T (ID INTEGER, Name VARCHAR(50), Data BLOB); " & TargetRows)
        Run("DBSync.mdb", "insert into TaskList (TaskID, TaskName, SourceDBType, SourceDBConnStr, SourceTable, TargetDBType, TargetDBConnStr, TargetTable, SyncStyle, SyncInsert, SyncDelete, SyncUpdate, SyncRegulation, SyncInterval, IntervalUnit) " &
            "values (1, 'T', 1, 'Provider=Microsoft.Jet.OLEDB.4.0;Data Source=.\source.mdb', 'T', 1, 'Provider=Microsoft.Jet.OLEDB.4.0;Data Source=.\target.mdb', 'T', " & SyncStyle & ", " & SyncInsert & ", " & SyncDelete & ", " & SyncUpdate & ", 1, 10, 2);" &
            "insert into FieldMap (TaskID, SourceFieldName, TargetFieldName, PrimaryKey) values (1, 'ID', 'ID', 1), (1, 'Name', 'Name', 0), (1, 'Data', 'Data', 0)")
    End Sub

    ''' <summary>The target table's rows as "ID:Name" in key order, joined by spaces.</summary>
    Public Function TargetRows() As String
        Return Convert.ToString(Run("target.mdb", "select group_concat(ID || ':' || Name, ' ') from (select * from T order by ID)"))
    End Function

    ''' <summary>Calls one of a form's private event handlers, as a click on its control does.</summary>
    Public Shared Sub Handle(ByVal Form As Form, ByVal Handler As String, Optional ByVal e As EventArgs = Nothing)
        Form.GetType().GetMethod(Handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, {Form, If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>Pumps messages until the condition holds or ten seconds pass.</summary>
    Public Shared Sub WaitFor(ByVal Condition As Func(Of Boolean))
        Dim Until As Date = Now.AddSeconds(10)
        While Not Condition() AndAlso Now < Until
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' Answers the next message box with the given button from another thread; the function
    ''' returned gives the box's text once it has been answered.
    ''' </summary>
    Public Shared Function Answer(ByVal Result As DialogResult) As Func(Of String)
        Dim Text As String = Nothing
        Dim Watcher As New Thread(
            Sub()
                Dim Until As Date = Now.AddSeconds(10)
                While Now < Until
                    Try
                        For Each Open As Form In Application.OpenForms.Cast(Of Form).ToArray()
                            If Open.GetType().Name = "MessageBoxForm" AndAlso Open.Visible Then
                                Text = Open.Text
                                Open.BeginInvoke(Sub() Open.DialogResult = Result)
                                Exit Sub
                            End If
                        Next
                    Catch ex As InvalidOperationException
                        ' The list changed while it was read: look again.
                    End Try
                    Thread.Sleep(50)
                End While
            End Sub)
        Watcher.Start()
        Return Function()
                   Watcher.Join()
                   Return Text
               End Function
    End Function

    Public Function ErrorLog() As String
        Dim LogFolder As String = Path.Combine(Folder, "ErrorLog")
        If Not Directory.Exists(LogFolder) Then Return ""
        Return String.Join("", Directory.GetFiles(LogFolder).Select(Function(f) File.ReadAllText(f)))
    End Function
End Class
