''' <summary>
''' Runs tasks 1 between two workspace tables, either through the main form's buttons or by calling
''' clsTask.Sync directly. The tests then check the target rows, the status text in TaskSyncInfo,
''' the log and the schedule. AddTask's first four arguments give the style (1 full, 2 incremental)
''' and the insert, delete and update switches. Tests that click buttons start an answering thread
''' first, because the sync asks a yes/no question before it begins.
''' </summary>
Public Class SyncTests
    ''' <summary>
    ''' Takes a button cell from the first grid row: column 3, 4 (start), 5 (stop) or 11.
    ''' </summary>
    Private Shared Function Button(ByVal Main As frmTaskList, ByVal Column As Integer) As DataGridViewDisableButtonCell
        Return CType(Main.DataGridTaskList.Rows(0).Cells(Column), DataGridViewDisableButtonCell)
    End Function

    <Fact>
    Public Sub FullSyncCopiesEverySourceRowThenRunsTheUpdateSql()
        Dim Work As New Workspace
        Work.AddTask(1, 1, 0, 1, "insert into T values (1, 'a', null), (2, 'b', null)", "")
        ' The doubled quotes yield the SQL update T set Name = Name || '!'. After the full sync,
        ' the source should therefore read "a!,b!" and the target "A", "B".
        Work.Run("DBSync.mdb", "update TaskList set SQLForUpdateSource = 'update T set Name = Name || ''!''', SQLForUpdateTarget = 'update T set Name = upper(Name)'")
        Using Main As New frmTaskList
            Main.Show()
            Dim Backup = Workspace.Answer(DialogResult.Yes)
            Workspace.Handle(Main, "DataGridTaskList_CellClick", New DataGridViewCellEventArgs(4, 0))
            Assert.Equal("提示", Backup())
            ' Waits for both the copied rows and the start button, because the sync finishes
            ' asynchronously while the form stays open.
            Workspace.WaitFor(Function() Work.TargetRows() = "1:A 2:B" AndAlso Button(Main, 4).Enabled)
            Assert.Equal("完成,扫描2/2,增2,删0,改0", TaskSyncInfo(0).StatusDesc)
            Assert.False(Button(Main, 5).Enabled)
        End Using
        Assert.Equal("1:A 2:B", Work.TargetRows())
        Assert.Equal("a!,b!", Work.Run("source.mdb", "select group_concat(Name) from T"))
        ' The log should hold exactly two operations for the run: 4 when it starts and 7
        ' afterwards.
        Assert.Equal("4,7", Work.Run("DBSync.mdb", "select group_concat(Operation) from OperateLog"))
    End Sub

    <Fact>
    Public Sub IncrementalSyncInsertsDeletesAndUpdatesByKey()
        Dim Work As New Workspace
        ' Worked example: the source keys are 1, 2 and 5 and the target keys are 1, 3 and 4, which
        ' makes 6 rows scanned. Keys 2 and 5 are inserted, keys 3 and 4 are deleted, and key 1 is
        ' updated from "old" to "new". A second run must then find nothing to do.
        Work.AddTask(2, 1, 1, 1, "insert into T values (1, 'new', null), (2, 'b', null), (5, 'e', null)", "insert into T values (1, 'old', null), (3, 'c', null), (4, 'd', null)")
        Call New clsTask With {.TaskID = 1}.Sync()
        Assert.Equal("1:new 2:b 5:e", Work.TargetRows())
        Assert.Equal("完成,扫描6/6,增2,删2,改1", TaskSyncInfo(0).StatusDesc)
        Call New clsTask With {.TaskID = 1}.Sync()
        Assert.Equal("完成,扫描6/6,增0,删0,改0", TaskSyncInfo(0).StatusDesc)
    End Sub

    <Fact>
    Public Sub IncrementalSyncDoesOnlyWhatIsChosen()
        Dim Work As New Workspace
        ' With delete and update switched off, only key 2 is inserted. Key 1 keeps "old" and key 3
        ' stays.
        Work.AddTask(2, 1, 0, 0, "insert into T values (1, 'new', null), (2, 'b', null)", "insert into T values (1, 'old', null), (3, 'c', null)")
        Call New clsTask With {.TaskID = 1}.Sync()
        Assert.Equal("1:old 2:b 3:c", Work.TargetRows())
    End Sub

    <Fact>
    Public Sub IncrementalSyncFromAnEmptySourceDeletesEveryTargetRow()
        Dim Work As New Workspace
        Work.AddTask(2, 1, 1, 1, "", "insert into T values (1, 'a', null), (2, 'b', null)")
        Call New clsTask With {.TaskID = 1}.Sync()
        Assert.Equal("", Work.TargetRows())
    End Sub

    <Fact>
    Public Sub IncrementalSyncSkipsNullAndDuplicateKeys()
        Dim Work As New Workspace
        ' The null key is skipped, and of the two rows with key 1 only the first ("a") reaches the
        ' target.
        Work.AddTask(2, 1, 1, 1, "insert into T values (null, 'none', null), (1, 'a', null), (1, 'again', null), (2, 'b', null)", "")
        Call New clsTask With {.TaskID = 1}.Sync()
        Assert.Equal("1:a 2:b", Work.TargetRows())
    End Sub

    <Fact>
    Public Sub IncrementalSyncUpdatesAChangedBinaryColumnOnly()
        Dim Work As New Workspace
        ' Only row 2's blob differs (0A against 0B), so exactly one update is counted and row 1 is
        ' not rewritten.
        Work.AddTask(2, 1, 1, 1, "insert into T values (1, 'a', x'0102'), (2, 'b', x'0A')", "insert into T values (1, 'a', x'0102'), (2, 'b', x'0B')")
        Call New clsTask With {.TaskID = 1}.Sync()
        Assert.EndsWith("增0,删0,改1", TaskSyncInfo(0).StatusDesc)
        Assert.Equal("0102,0A", Work.Run("target.mdb", "select group_concat(hex(Data)) from (select * from T order by ID)"))
    End Sub

    <Fact>
    Public Sub StopEndsTheRunAndGivesTheButtonsBack()
        Dim Work As New Workspace
        ' 20000 rows give the run enough time for the stop click to arrive before it ends, so
        ' fewer than 20000 rows should reach the target.
        Work.AddTask(1, 1, 0, 1, "with recursive n(i) as (select 1 union all select i + 1 from n where i < 20000) insert into T select i, 'x', null from n", "")
        Using Main As New frmTaskList
            Main.Show()
            Dim Backup = Workspace.Answer(DialogResult.Yes)
            Workspace.Handle(Main, "DataGridTaskList_CellClick", New DataGridViewCellEventArgs(4, 0))
            Backup()
            Workspace.Handle(Main, "DataGridTaskList_CellClick", New DataGridViewCellEventArgs(5, 0))
            Workspace.WaitFor(Function() Button(Main, 4).Enabled)
            Assert.Equal(TaskStatus_UserStop, TaskSyncInfo(0).Status)
            Assert.StartsWith("用户中止,扫描", TaskSyncInfo(0).StatusDesc)
            Assert.True(Button(Main, 3).Enabled AndAlso Button(Main, 11).Enabled)
        End Using
        Assert.True(CLng(Work.Run("target.mdb", "select count(*) from T")) < 20000)
        ' Stopping logs operation 5 after the start entry 4.
        Assert.Equal("4,5", Work.Run("DBSync.mdb", "select group_concat(Operation) from OperateLog"))
    End Sub

    <Fact>
    Public Sub ScheduledTaskStartsAgainWhenDue()
        Dim Work As New Workspace
        Work.AddTask(2, 1, 1, 1, "insert into T values (1, 'a', null)", "")
        ' SyncRegulation 2 repeats the task. With interval 1 and unit 4, the next start should be
        ' StopTime plus one day.
        Work.Run("DBSync.mdb", "update TaskList set SyncRegulation = 2, SyncInterval = 1, IntervalUnit = 4")
        Using Main As New frmTaskList
            Main.Show()
            ' Setting a start time in the past lets the form's own scheduling start the run
            ' without a click.
            TaskSyncInfo(0).NextStartTime = Now.AddSeconds(-1)
            Workspace.WaitFor(Function() TaskSyncInfo(0).Status = TaskStatus_Done AndAlso Button(Main, 4).Enabled)
            Assert.Equal(1, TaskSyncInfo(0).RepeatCount)
            Assert.Equal(TaskSyncInfo(0).StopTime.AddDays(1), TaskSyncInfo(0).NextStartTime)
        End Using
        Assert.Equal("1:a", Work.TargetRows())
    End Sub

    <Fact>
    Public Sub TheFreeEditionStopsRepeatingAfterTenRuns()
        Dim Work As New Workspace
        Work.AddTask(2, 1, 1, 1, "", "")
        Work.Run("DBSync.mdb", "update TaskList set SyncRegulation = 2, SyncInterval = 5, IntervalUnit = 1")
        ' TaskSyncInfo was emptied by the workspace, so GetTaskIndex is called first to make entry
        ' 0 exist before it is written.
        GetTaskIndex(1)
        ' With a count of 9, the run still schedules the next start 5 seconds (unit 1) after it
        ' stops. With a count of 10, it stops with the trial status and clears NextStartTime to
        ' Date.MinValue.
        TaskSyncInfo(0).RepeatCount = 9
        Call New clsTask With {.TaskID = 1}.Sync()
        Assert.Equal(TaskSyncInfo(0).StopTime.AddSeconds(5), TaskSyncInfo(0).NextStartTime)
        TaskSyncInfo(0).RepeatCount = 10
        Call New clsTask With {.TaskID = 1}.Sync()
        Assert.Equal(TaskStatus_TrialStop, TaskSyncInfo(0).Status)
        Assert.Equal(Date.MinValue, TaskSyncInfo(0).NextStartTime)
        Assert.Equal("中止，免费版最多自动重复10次", TaskSyncInfo(0).StatusDesc)
    End Sub
End Class
