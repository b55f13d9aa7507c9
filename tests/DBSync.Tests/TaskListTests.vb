''' <summary>
''' Deletes a ticked task from the main list and checks that the task's field maps and log entries
''' are removed too.
''' </summary>
Public Class TaskListTests
    <Fact>
    Public Sub DeleteRemovesTickedTasksWithTheirMapsAndLog()
        Dim Work As New Workspace
        Work.Run("DBSync.mdb", "insert into TaskList (TaskID, TaskName) values (1, 'Keep'), (2, 'Drop'); insert into FieldMap (TaskID) values (1), (2); insert into OperateLog (TaskID, Operation) values (1, 1), (2, 1)")
        Using Main As New frmTaskList
            Main.Show()
            ' Row 0 is task 2 ("Drop"), because the list shows the higher ID first.
            Main.DataGridTaskList.Rows(0).Cells(0).Value = True
            Dim Confirm = Workspace.Answer(DialogResult.Yes)
            Workspace.Handle(Main, "cmdDelete_Click")
            Assert.Equal("提示", Confirm())
            Assert.Equal(1, Main.DataGridTaskList.RowCount)
            Assert.Equal("Keep", Main.DataGridTaskList.Rows(0).Cells(2).Value)
        End Using
        ' One TaskList row should remain, plus zero leftover FieldMap and OperateLog rows for task
        ' 2, so the sum is 1 + 0 + 0.
        Assert.Equal(1L, Work.Run("DBSync.mdb", "select (select count(*) from TaskList) + (select count(*) from FieldMap where TaskID = 2) + (select count(*) from OperateLog where TaskID = 2)"))
    End Sub
End Class
