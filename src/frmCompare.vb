''' <summary>
''' Runs a compare task on a background thread and shows its progress and results in a grid.
''' Starting checks the task, resets the stop flag and repeat count in TaskCompareInfo, runs
''' cTask.Compare on a new thread and turns on a timer that polls TaskCompareInfo for the status
''' line. When TaskEndEvent arrives, UpdatedDataInCompare is bound to the grid on the UI thread, and
''' that binding triggers a pass that marks changed cells against OriginalDataInCompare. Stopping
''' goes only through the UserStop flag: the button sets 1, and closing sets 2, then waits for the
''' status to leave reading or doing.
''' </summary>
Public Class frmCompare
    Private TaskID As Long 'taskid

    Private Sub frmCompare_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TaskID = TaskIDForCompare

        timerScanTaskRunInfo.Enabled = False
        cmdStart.Enabled = True
        cmdStop.Enabled = False
        lblStatus.Text = "就绪"
        DataGridScanResult.DataSource = Nothing
    End Sub

    Private Sub StartCompare()
        Dim cTask As New clsTask
        cTask.TaskID = TaskID
        ' A failed check leaves the buttons as they are and starts no thread.
        If cTask.CheckTask(True) = False Then Exit Sub
        cmdStart.Enabled = False
        cmdStop.Enabled = True
        Dim oTaskThread As New Threading.Thread(AddressOf cTask.Compare)
        ' The handler is attached before Start so that even a very quick run cannot finish before
        ' anyone is listening.
        AddHandler cTask.TaskEndEvent, AddressOf TaskFinish
        ' Both values are reset before Start so the new thread never sees a stop request or count
        ' left over from an earlier run.
        TaskCompareInfo.UserStop = 0
        TaskCompareInfo.RepeatCount = 0
        oTaskThread.Start()
        DataGridScanResult.DataSource = Nothing
        timerScanTaskRunInfo.Enabled = True
    End Sub

    Private Sub cmdStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStop.Click
        ' Only raises the flag; the buttons and timer are reset later by RestoreTask, once the
        ' task reports its end.
        TaskCompareInfo.UserStop = 1
    End Sub

    Public Delegate Sub TaskEndCallBack() 'taskEndCallback
    Private Sub TaskFinish()
        ' The event may be raised on the compare thread, so Invoke runs RestoreTask on the thread
        ' that owns the controls, as WinForms requires.
        Me.Invoke(New TaskEndCallBack(AddressOf RestoreTask))
    End Sub

    Private Sub RestoreTask()
        cmdStart.Enabled = True
        cmdStop.Enabled = False

        timerScanTaskRunInfo.Enabled = False
        lblStatus.Text = TaskCompareInfo.StatusDesc
        ' Binding here fires DataBindingComplete, which runs SetModifiedPrompt over the new rows.
        DataGridScanResult.DataSource = UpdatedDataInCompare
        DataGridScanResult.Columns(0).Visible = False

    End Sub

    Private Sub timerScanTaskRunInfo_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerScanTaskRunInfo.Tick
        If TaskCompareInfo.Status = TaskStatus_Doing Then
            ' For example, 30 and 20 rows passed out of 100 and 100 shows 扫描50/200, followed by
            ' the insert, delete and update counts.
            lblStatus.Text = "扫描" & (TaskCompareInfo.SourcePassedCount + TaskCompareInfo.TargetPassedCount) & "/" & (TaskCompareInfo.SourceRowCount + TaskCompareInfo.TargetRowCount) & ",找到增量：" & _
            "增" & TaskCompareInfo.InsertCount & ",删" & TaskCompareInfo.DeleteCount & ",改" & TaskCompareInfo.UpdateCount

        Else
            lblStatus.Text = TaskCompareInfo.StatusDesc
        End If
    End Sub

    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        StartCompare()
    End Sub
    Private Sub StopThread()
        On Error GoTo ErrHandler

        ' Returns at once when no compare is reading or running, so closing an idle form does not
        ' wait.
        If TaskCompareInfo.Status <> TaskStatus_Reading And TaskCompareInfo.Status <> TaskStatus_Doing Then Exit Sub

        TaskCompareInfo.UserStop = 2
        ' Polls every 100 ms and blocks the UI thread until the status changes; there is no
        ' timeout.
        Do While TaskCompareInfo.Status = TaskStatus_Reading Or TaskCompareInfo.Status = TaskStatus_Doing 'status=2 think it is stop
            System.Threading.Thread.Sleep(100)
        Loop
        System.Threading.Thread.Sleep(100)
        Exit Sub
ErrHandler:
        LogToFile("frmCompare", "StopThread", Err.Description, Err.Number)
    End Sub

    Private Sub frmCompare_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        StopThread()

        ' The shared tables are emptied only after StopThread has returned.
        UpdatedDataInCompare.Clear()
        OriginalDataInCompare.Clear()
        System.GC.Collect()
    End Sub

    Private Sub SetLayout()
        ' The grid keeps a fixed 40-pixel width margin and a 101-pixel height margin, so a form
        ' 1000 wide gives a grid 960 wide.
        Dim newWidth As Integer = Me.Width - 853 + 813 'width:853
        Dim newHeight As Integer = Me.Height - 698 + 597 'height:698
        DataGridScanResult.Width = newWidth
        DataGridScanResult.Height = newHeight
        ' Keeps lblScanResult centred. A width of 953 gives Left = 50 + 360 = 410.
        lblScanResult.Left = (Me.Width - 853) / 2 + 360
    End Sub

    Private Sub frmCompare_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        SetLayout()
    End Sub

    Private Sub frmCompare_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick

    End Sub

    '设置修改的数据的提示以及标色
    Private Sub SetModifiedPrompt()
        Dim i As Integer
        Dim v As Long
        Dim OriginalRowIndex As Long 'rowid从1开始
        Dim UpdatedRowIndex As Long 'rowid从1开始
        Dim ModifiedColor As Color = Color.FromArgb(255, 0, 0)

        For v = 0 To DataGridScanResult.Rows.Count - 1
            ' Cells 0 and 1 hold 1-based row ids into OriginalDataInCompare and
            ' UpdatedDataInCompare. An original id of 0 gives -1, and the row is then skipped
            ' because it has no original to compare with.
            OriginalRowIndex = DataGridScanResult.Rows(v).Cells(0).Value - 1
            UpdatedRowIndex = DataGridScanResult.Rows(v).Cells(1).Value - 1
            If OriginalRowIndex >= 0 Then
                ' Grid column i matches column i of the updated table and column i-3 of the
                ' original table; grid column 5, for example, is compared with original column 2.
                For i = 3 To DataGridScanResult.ColumnCount - 1
                    ' When both values are null the cell is left unmarked.
                    If Not (IsDBNull(UpdatedDataInCompare.Rows(UpdatedRowIndex).Item(i)) And IsDBNull(OriginalDataInCompare.Rows(OriginalRowIndex).Item(i - 3))) Then
                        If IsDBNull(UpdatedDataInCompare.Rows(UpdatedRowIndex).Item(i)) Then
                            DataGridScanResult.Rows(v).Cells(i).ToolTipText = "原值：" & OriginalDataInCompare.Rows(OriginalRowIndex).Item(i - 3)
                        ElseIf IsDBNull(OriginalDataInCompare.Rows(OriginalRowIndex).Item(i - 3)) Then
                            DataGridScanResult.Rows(v).Cells(i).Style.ForeColor = ModifiedColor
                            DataGridScanResult.Rows(v).Cells(i).ToolTipText = "原值：空值"

                        Else
                            ' Byte arrays are compared by content with BytesIsTheSame, because <>
                            ' cannot compare arrays.
                            If OriginalDataInCompare.Rows(OriginalRowIndex).Item(i - 3).GetType Is GetType(System.Byte()) Then
                                If Not BytesIsTheSame(DirectCast(UpdatedDataInCompare.Rows(UpdatedRowIndex).Item(i), Byte()), DirectCast(OriginalDataInCompare.Rows(OriginalRowIndex).Item(i - 3), Byte())) Then
                                    DataGridScanResult.Rows(v).Cells(i).ToolTipText = "已更改"
                                End If
                            Else
                                If UpdatedDataInCompare.Rows(UpdatedRowIndex).Item(i) <> OriginalDataInCompare.Rows(OriginalRowIndex).Item(i - 3) Then
                                    DataGridScanResult.Rows(v).Cells(i).Style.ForeColor = ModifiedColor
                                    DataGridScanResult.Rows(v).Cells(i).ToolTipText = "原值：" & OriginalDataInCompare.Rows(OriginalRowIndex).Item(i - 3)
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Next

    End Sub

    Private Sub DataGridScanResult_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles DataGridScanResult.DataBindingComplete

        ' Also runs when DataSource is set to Nothing; the grid then has no rows, so the loop does
        ' nothing.
        SetModifiedPrompt()

    End Sub

End Class
