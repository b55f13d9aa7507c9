Public Class StartTests
    <Fact>
    Public Sub MainWindowListsEveryTask()
        Dim Work As New Workspace
        Work.Run("DBSync.mdb", "insert into TaskList (TaskID, TaskName) values (1, 'Orders'); insert into TaskList (TaskID, TaskName) values (2, 'Customers')")
        Using Main As New frmTaskList
            Main.Show()
            Assert.Equal(12, Main.DataGridTaskList.ColumnCount)
            Assert.Equal(2, Main.DataGridTaskList.RowCount)
            Assert.Equal("Customers", Main.DataGridTaskList.Rows(0).Cells(2).Value)
            Assert.Equal("Orders", Main.DataGridTaskList.Rows(1).Cells(2).Value)
            Assert.True(CType(Main.DataGridTaskList.Rows(0).Cells(4), DataGridViewDisableButtonCell).Enabled)
            Assert.False(CType(Main.DataGridTaskList.Rows(0).Cells(5), DataGridViewDisableButtonCell).Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub OpenConnOnMissingFileLogsAndGivesNothing()
        Dim Work As New Workspace
        Assert.Null(OpenConn("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=.\missing.mdb"))
        Assert.Contains("OpenConn", Work.ErrorLog())
    End Sub
End Class
