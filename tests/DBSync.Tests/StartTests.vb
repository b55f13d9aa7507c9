''' <summary>
''' Checks the main task list and two shared helpers. The list test inserts tasks 1 and 2 and
''' expects task 2 in the first row, with its start button enabled and its stop button disabled. A
''' status written into TaskSyncInfo must then reach the grid's seventh column while messages are
''' pumped. OpenConn on a missing file must return Nothing and leave an entry in the month's error
''' log. The last test checks that CreateInsertSQL quotes every value, doubles inner quotes and
''' writes DBNull as Null.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowListsEveryTaskAndRefreshesItsStatus()
        Dim Work As New Workspace
        Work.Run("DBSync.mdb", "insert into TaskList (TaskID, TaskName) values (1, 'Orders'), (2, 'Customers')")
        Using Main As New frmTaskList
            Main.Show()
            Assert.Equal(12, Main.DataGridTaskList.ColumnCount)
            Assert.Equal(2, Main.DataGridTaskList.RowCount)
            Assert.Equal("Customers", Main.DataGridTaskList.Rows(0).Cells(2).Value)
            Assert.Equal("Orders", Main.DataGridTaskList.Rows(1).Cells(2).Value)
            Assert.True(CType(Main.DataGridTaskList.Rows(0).Cells(4), DataGridViewDisableButtonCell).Enabled)
            Assert.False(CType(Main.DataGridTaskList.Rows(0).Cells(5), DataGridViewDisableButtonCell).Enabled)
            TaskSyncInfo(GetTaskIndex(1)).StatusDesc = "完成"
            Workspace.WaitFor(Function() "完成".Equals(Main.DataGridTaskList.Rows(1).Cells(6).Value))
            Assert.Equal("完成", Main.DataGridTaskList.Rows(1).Cells(6).Value)
        End Using
    End Sub

    <Fact>
    Public Sub OpenConnOnMissingFileGivesNothingAndLogsTheError()
        Dim Work As New Workspace
        Assert.Null(OpenConn("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=.\missing.mdb"))
        Assert.Contains("OpenConn", IO.File.ReadAllText(IO.Path.Combine(Work.Folder, "ErrorLog", Year(Now) & "-" & Month(Now) & ".log")))
    End Sub

    <Fact>
    Public Sub CreateInsertSQLQuotesEveryValueAndWritesEmptyAsNull()
        Assert.Contains("values('5','it''s',Null)", CreateInsertSQL("OperateLog", "TaskID,Description,OperateTime", 5, "it's", DBNull.Value))
    End Sub
End Class
