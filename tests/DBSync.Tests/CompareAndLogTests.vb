''' <summary>
''' Drives the compare form and the log viewer against a fresh workspace and checks what they show
''' and what they change. In the compare test the source holds keys 1 and 2 and the target holds
''' keys 1 and 3. The form should therefore find one changed, one added and one deleted row among
''' the 4 rows scanned, and it must leave the target untouched. In the log test task 1 has two
''' entries and task 2 has one. The viewer should list task 1's captions newest first, and its
''' delete should remove only task 1's entries.
''' </summary>
Public Class CompareAndLogTests
    <Fact>
    Public Sub CompareListsTheDifferencesAndMarksChangedCells()
        Dim Work As New Workspace
        Work.AddTask(2, 1, 1, 1, "insert into T values (1, 'new', null), (2, 'b', null)", "insert into T values (1, 'old', null), (3, 'c', null)")
        TaskIDForCompare = 1
        Using Compare As New frmCompare
            Compare.Show()
            Workspace.Handle(Compare, "cmdStart_Click")
            Workspace.WaitFor(Function() Compare.cmdStart.Enabled)
            Assert.Equal("完成,扫描4/4,找到增量：增1,删1,改1", Compare.lblStatus.Text)
            Dim Rows = Compare.DataGridScanResult.Rows
            Assert.Equal("改 增 删", String.Join(" ", Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(2).Value)))
            Assert.Equal(Drawing.Color.FromArgb(255, 0, 0), Rows(0).Cells(4).Style.ForeColor)
            Assert.Equal("原值：old", Rows(0).Cells(4).ToolTipText)
            Assert.Equal("", Rows(0).Cells(3).ToolTipText)
        End Using
        Assert.Equal("1:old 3:c", Work.TargetRows())
    End Sub

    <Fact>
    Public Sub ViewLogShowsCaptionsNewestFirstAndDeletesThem()
        Dim Work As New Workspace
        Work.Run("DBSync.mdb", "insert into OperateLog values (1, 1, '12/15/2026 10:00:00', null), (1, 4, '12/15/2026 11:00:00', null), (2, 1, '12/15/2026 12:00:00', null)")
        TaskIDForOperateLog = 1
        Using Log As New frmViewLog
            Log.Show()
            Assert.Equal("开始同步 新增任务", String.Join(" ", Log.DataGridOperateLog.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value)))
            Dim Confirm = Workspace.Answer(DialogResult.Yes)
            Workspace.Handle(Log, "cmdDelete_Click")
            Confirm()
            Assert.Equal(0, Log.DataGridOperateLog.RowCount)
        End Using
        Assert.Equal(2L, Work.Run("DBSync.mdb", "select TaskID from OperateLog"))
    End Sub
End Class
