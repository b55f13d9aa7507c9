' Lists the sync tasks stored in the local Access database and drives their worker threads from
' the UI. Load sets the connection string and log folder, fills the grid, then starts a timer
' whose ticks copy live progress from the shared TaskSyncInfo array into the rows and auto-start
' idle tasks whose next start time has passed. Button columns (3 compare, 4 start, 5 stop, 10 view
' log, 11 modify) open dialogs or launch clsTask.Sync on a new thread. The worker's TaskEndEvent
' is sent back to the UI thread, which re-enables the row's buttons. Stopping is cooperative: a
' UserStop flag is set, then Status is polled.
Imports System.Data.OleDb
Public Class frmTaskList
    ''' <summary>
    ''' Result of the last TaskList query; it is replaced on every grid reload.
    ''' </summary>
    Private TaskListInfo As DataTable

    Private Sub frmTaskList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "DBSync " & DBSyncVersion

        ' The Data Source path is relative, so the database is found through the process's current
        ' directory rather than the executable's folder.
        DBSyncConnStr = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=.\DBSync.mdb;Persist Security Info=False")
        LogDir = Application.StartupPath & "\ErrorLog\"

        ' The grid must be filled before the timer starts, because each tick only updates rows
        ' that already exist.
        SetDataGridForTaskList()

        timerScanTaskRunInfo.Enabled = True
    End Sub

    Private Sub SetDataGridForTaskList()
        On Error GoTo L0

        Dim I, RowIndex, StatusCode As Integer
        Dim SQLStr As String
        Dim CompareCell As DataGridViewDisableButtonCell
        Dim StartSyncCell As DataGridViewDisableButtonCell
        Dim StopSyncCell As DataGridViewDisableButtonCell, ModifyTaskCell As DataGridViewDisableButtonCell
        Dim cnn As OleDbConnection

        ' Rows.Clear fails on a data-bound grid, so any binding is removed first; the rows are
        ' then added by hand.
        DataGridTaskList.DataSource = Nothing
        DataGridTaskList.Rows.Clear()

        cnn = OpenConn(DBSyncConnStr)
        ' If the connection cannot be opened, the grid stays empty and nothing is logged here.
        If cnn Is Nothing Then Exit Sub

        ' Newest tasks come first; sortDataGridTaskList later reapplies any column sort the user
        ' had chosen.
        SQLStr = "SELECT * FROM [TaskList] order by TaskID DESC"
        TaskListInfo = GetDataTable(SQLStr, cnn)

        If Not TaskListInfo Is Nothing AndAlso TaskListInfo.Rows.Count > 0 Then

            Dim TaskRow As DataRow
            For Each TaskRow In Me.TaskListInfo.Rows

                RowIndex = DataGridTaskList.Rows.Add()

                ' The checkbox starts unticked; cmdDelete_Click reads it to pick the tasks to
                ' delete.
                DataGridTaskList.Rows(RowIndex).Cells(0).Value = False

                DataGridTaskList.Rows(RowIndex).Cells(1).Value = TaskRow("TaskID")
                DataGridTaskList.Rows(RowIndex).Cells(2).Value = TaskRow("TaskName")

                DataGridTaskList.Rows(RowIndex).Cells(3).Value = ""
                DataGridTaskList.Rows(RowIndex).Cells(4).Value = ""
                DataGridTaskList.Rows(RowIndex).Cells(5).Value = ""

                I = GetTaskIndex(TaskRow("TaskID"))

                StatusCode = TaskSyncInfo(I).Status

                DataGridTaskList.Rows(RowIndex).Cells(6).Value = TaskSyncInfo(I).StatusDesc
                ' #12:00:00 AM# equals the default Date value, so an unset time is shown as an
                ' empty cell rather than year 1.
                If TaskSyncInfo(I).StartTime = #12:00:00 AM# Then
                    DataGridTaskList.Rows(RowIndex).Cells(7).Value = Nothing
                Else
                    DataGridTaskList.Rows(RowIndex).Cells(7).Value = TaskSyncInfo(I).StartTime
                End If
                If TaskSyncInfo(I).StopTime = #12:00:00 AM# Then
                    DataGridTaskList.Rows(RowIndex).Cells(8).Value = Nothing
                Else
                    DataGridTaskList.Rows(RowIndex).Cells(8).Value = TaskSyncInfo(I).StopTime
                End If

                If TaskSyncInfo(I).NextStartTime = #12:00:00 AM# Then
                    DataGridTaskList.Rows(RowIndex).Cells(9).Value = Nothing
                Else
                    DataGridTaskList.Rows(RowIndex).Cells(9).Value = TaskSyncInfo(I).NextStartTime
                End If

                ' These casts require columns 3, 4, 5 and 11 to hold
                ' DataGridViewDisableButtonCell; any other cell type raises an error that jumps to
                ' L0.
                CompareCell = CType(DataGridTaskList.Rows(RowIndex).Cells(3), DataGridViewDisableButtonCell)
                StartSyncCell = CType(DataGridTaskList.Rows(RowIndex).Cells(4), DataGridViewDisableButtonCell)
                StopSyncCell = CType(DataGridTaskList.Rows(RowIndex).Cells(5), DataGridViewDisableButtonCell)
                ModifyTaskCell = CType(DataGridTaskList.Rows(RowIndex).Cells(11), DataGridViewDisableButtonCell)

                ' While a task is Reading or Doing, only Stop is usable; otherwise Compare, Start
                ' and Modify are usable and Stop is not.
                If StatusCode = TaskStatus_Reading Or StatusCode = TaskStatus_Doing Then
                    CompareCell.Enabled = False
                    StartSyncCell.Enabled = False
                    StopSyncCell.Enabled = True
                    ModifyTaskCell.Enabled = False
                Else
                    CompareCell.Enabled = True
                    StartSyncCell.Enabled = True
                    StopSyncCell.Enabled = False
                    ModifyTaskCell.Enabled = True
                End If

            Next

            sortDataGridTaskList()

        End If

        cnn.Close()

        Exit Sub

L0:
        ' On error, the grid keeps whatever rows were already added.
        LogToFile("frmTaskList", "SetDataGridForTaskList", Err.Description, Err.Number)
        ' cnn is still Nothing if the failure came before OpenConn returned.
        If Not cnn Is Nothing Then cnn.Close()
    End Sub

    Private Sub frmTaskList_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        SetLayout()
    End Sub

    Private Sub SetLayout()
        Dim NewWidth, NewHeight As Integer

        ' The grid keeps a fixed margin of 40 px in width and 102 px in height; for example, a
        ' 1118 x 800 form gives a 1078 x 698 grid.
        NewWidth = (Me.Width - 1118) + 1078
        NewHeight = (Me.Height - 800) + 698
        DataGridTaskList.Width = NewWidth
        DataGridTaskList.Height = NewHeight

        ' The fractions add up to 0.978, so the columns fill about 97.8% of the grid width. The
        ' Double results are rounded to Integer; at 1078 px, chkTask gets 40.964, which becomes
        ' 41.
        DataGridTaskList.Columns("chkTask").Width = NewWidth * 0.038
        DataGridTaskList.Columns("TaskID").Width = NewWidth * 0.0475
        DataGridTaskList.Columns("TaskName").Width = NewWidth * 0.1045
        DataGridTaskList.Columns("Compare").Width = NewWidth * 0.038
        DataGridTaskList.Columns("StartSync").Width = NewWidth * 0.038
        DataGridTaskList.Columns("StopSync").Width = NewWidth * 0.038
        DataGridTaskList.Columns("StatusDesc").Width = NewWidth * 0.277
        DataGridTaskList.Columns("StartTime").Width = NewWidth * 0.107
        DataGridTaskList.Columns("StopTime").Width = NewWidth * 0.107
        DataGridTaskList.Columns("NextStartTime").Width = NewWidth * 0.107
        DataGridTaskList.Columns("ViewLog").Width = NewWidth * 0.038
        DataGridTaskList.Columns("ModifyTask").Width = NewWidth * 0.038

        ' The label moves by half of the form's width change; a 1318-wide form puts it at 100 +
        ' 523 = 623.
        lblTaskList.Left = (Me.Width - 1118) / 2 + 523
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        ' 0 is passed instead of a real TaskID; the modify button passes the row's TaskID instead.
        TaskIDForSetTask = 0
        frmSetTask.ShowDialog()
        ' ShowDialog blocks until the dialog closes, so the reload sees any task it saved.
        SetDataGridForTaskList()
    End Sub

    Private Sub DataGridTaskList_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridTaskList.CellClick
        Dim CompareCell As DataGridViewDisableButtonCell
        Dim StartSyncCell As DataGridViewDisableButtonCell
        Dim StopSyncCell As DataGridViewDisableButtonCell
        Dim TaskID As Long
        Dim I, RowIndex, ColumnIndex As Integer

        RowIndex = e.RowIndex
        ColumnIndex = e.ColumnIndex

        ' Header clicks arrive with RowIndex -1 and are ignored.
        If RowIndex < 0 Then Exit Sub

        TaskID = DataGridTaskList.Rows(RowIndex).Cells(1).Value
        If ColumnIndex = 3 Then '  列3
            CompareCell = CType(DataGridTaskList.Rows(RowIndex).Cells(3), DataGridViewDisableButtonCell)

            ' The action runs only when the cell's Enabled flag is set; that flag is what the
            ' surrounding code keeps in step with the task's state.
            If CompareCell.Enabled = True Then
                TaskIDForCompare = TaskID
                frmCompare.ShowDialog()
            End If
        ElseIf ColumnIndex = 4 Then '   列4
            StartSyncCell = CType(DataGridTaskList.Rows(RowIndex).Cells(4), DataGridViewDisableButtonCell)

            If StartSyncCell.Enabled = True Then
                Dim RunSync As New clsTask
                RunSync.TaskID = TaskID
                If RunSync.CheckTask(False) Then

                    CompareCell = CType(DataGridTaskList.Rows(RowIndex).Cells(3), DataGridViewDisableButtonCell)
                    StopSyncCell = CType(DataGridTaskList.Rows(RowIndex).Cells(5), DataGridViewDisableButtonCell)
                    Dim ModifyTaskCell As DataGridViewDisableButtonCell

                    ModifyTaskCell = CType(DataGridTaskList.Rows(RowIndex).Cells(11), DataGridViewDisableButtonCell)

                    ' The buttons are switched before the thread starts, so a second click on
                    ' Start finds the cell disabled.
                    CompareCell.Enabled = False
                    StartSyncCell.Enabled = False
                    StopSyncCell.Enabled = True
                    ModifyTaskCell.Enabled = False

                    ' The handler is attached before Start, so an end event raised by a
                    ' fast-finishing Sync is still caught.
                    Dim TaskSyncProcess As New Threading.Thread(AddressOf RunSync.Sync)
                    AddHandler RunSync.TaskEndEvent, AddressOf TaskFinish
                    I = GetTaskIndex(TaskID)
                    ' A manual start clears the stop request and the repeat counter; timer-driven
                    ' starts in RefreshTaskList increment the counter instead.
                    TaskSyncInfo(I).UserStop = 0
                    TaskSyncInfo(I).RepeatCount = 0
                    TaskSyncProcess.Start()
                End If
            End If
        ElseIf ColumnIndex = 5 Then
            StopSyncCell = CType(DataGridTaskList.Rows(RowIndex).Cells(5), DataGridViewDisableButtonCell)
            If StopSyncCell.Enabled = True Then
                ' Only the Stop button is disabled here; the others stay disabled until
                ' RestoreTask runs when the worker raises TaskEndEvent. Stop writes 1, while
                ' StopATaskThread and StopAllTaskThread write 2.
                StopSyncCell.Enabled = False
                I = GetTaskIndex(TaskID)
                TaskSyncInfo(I).UserStop = 1
            End If
        ElseIf ColumnIndex = 10 Then 'ViewLog
            ' View Log has no Enabled check and opens even while a task runs.
            TaskIDForOperateLog = TaskID
            frmViewLog.ShowDialog()
        ElseIf ColumnIndex = 11 Then
            Dim ModifyTaskCell As DataGridViewDisableButtonCell
            ModifyTaskCell = CType(DataGridTaskList.Rows(RowIndex).Cells(11), DataGridViewDisableButtonCell)
            If ModifyTaskCell.Enabled = True Then
                TaskIDForSetTask = TaskID
                frmSetTask.ShowDialog()

                ' The grid is reloaded so an edited task name appears at once.
                SetDataGridForTaskList()

            End If
        End If
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        On Error GoTo L0

        Dim I As Integer
        Dim TaskIDList As String
        Dim SQLStr As String
        Dim cnn As New OleDbConnection
        Dim cmd As New OleDbCommand

        TaskIDList = ""
        ' Rows are visited one-based and indexed with I - 1. The ID passes through CLng, so the
        ' list holds only integers, such as "12,7".
        For I = 1 To DataGridTaskList.RowCount
            If DataGridTaskList.Rows(I - 1).Cells(0).Value = True Then
                If TaskIDList = "" Then
                    TaskIDList = CStr(CLng(DataGridTaskList.Rows(I - 1).Cells(1).Value))
                Else
                    TaskIDList = TaskIDList & "," & CStr(CLng(DataGridTaskList.Rows(I - 1).Cells(1).Value))
                End If
            End If
        Next

        If TaskIDList = "" Then
            MessageBox.Show("您要删除哪个任务？请从列表左侧勾选。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Question)
            Exit Sub
        End If

        If MessageBox.Show("删除任务时，其设置信息、同步日志都将删除，您确定要删除吗？", _
                "提示", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub

        cnn = OpenConn(DBSyncConnStr)
        cmd.Connection = cnn

        ' Running workers for the ticked tasks are stopped before their rows are deleted;
        ' StopATaskThread blocks until each one leaves Reading/Doing.
        For I = 1 To DataGridTaskList.RowCount
            If DataGridTaskList.Rows(I - 1).Cells(0).Value = True Then
                StopATaskThread(DataGridTaskList.Rows(I - 1).Cells(1).Value)
            End If
        Next

        ' The three deletes are separate statements. An error after the first one leaves the
        ' earlier deletes applied and jumps to L0.
        SQLStr = "Delete from [TaskList] where TaskID in (" & TaskIDList & ")"
        cmd.CommandText = SQLStr
        cmd.ExecuteNonQuery()

        SQLStr = "Delete from [FieldMap] where TaskID in (" & TaskIDList & ")"
        cmd.CommandText = SQLStr
        cmd.ExecuteNonQuery()

        SQLStr = "Delete from [OperateLog] where TaskID in (" & TaskIDList & ")"
        cmd.CommandText = SQLStr
        cmd.ExecuteNonQuery()

        cnn.Close()

        ' The grid is reloaded so the deleted tasks disappear.
        SetDataGridForTaskList()
        Exit Sub

L0:
        LogToFile("frmTaskList", "cmdDelete_Click", Err.Description, Err.Number)
        If Not cnn Is Nothing Then cnn.Close()
    End Sub

    Private Sub RefreshTaskList()
        Try

            Dim I, J As Integer
            Dim TaskID As Long

            Dim CompareCell As DataGridViewDisableButtonCell
            Dim StartSyncCell As DataGridViewDisableButtonCell
            Dim StopSyncCell As DataGridViewDisableButtonCell

            ' Runs on every timer tick. Each TaskSyncInfo slot is matched to grid rows by TaskID;
            ' slots with no row are skipped.
            For I = 0 To TaskSyncInfo.Length - 1
                TaskID = TaskSyncInfo(I).TaskID

                For J = 0 To DataGridTaskList.Rows.Count - 1
                    If DataGridTaskList.Rows(J).Cells(1).Value = TaskID Then 'Found TaskID

                        If TaskSyncInfo(I).Status = TaskStatus_Doing Then
                            ' + binds tighter than &, so the counts are summed before being
                            ' joined. Source/target passed 30/20 and row counts 100/80 show as
                            ' 50/180, followed by the insert, delete and update counts.
                            DataGridTaskList.Rows(J).Cells(6).Value = _
                                SyncStatusDesc(TaskStatus_Doing) & ",扫描" & TaskSyncInfo(I).SourcePassedCount + TaskSyncInfo(I).TargetPassedCount & _
                                "/" & TaskSyncInfo(I).SourceRowCount + TaskSyncInfo(I).TargetRowCount & ",增" & _
                                TaskSyncInfo(I).InsertCount & ",删" & TaskSyncInfo(I).DeleteCount & _
                                ",改" & TaskSyncInfo(I).UpdateCount
                        Else
                            DataGridTaskList.Rows(J).Cells(6).Value = TaskSyncInfo(I).StatusDesc
                        End If

                        If TaskSyncInfo(I).StartTime = #12:00:00 AM# Then
                            DataGridTaskList.Rows(J).Cells(7).Value = Nothing
                        Else
                            DataGridTaskList.Rows(J).Cells(7).Value = TaskSyncInfo(I).StartTime
                        End If
                        If TaskSyncInfo(I).StopTime = #12:00:00 AM# Then
                            DataGridTaskList.Rows(J).Cells(8).Value = Nothing
                        Else
                            DataGridTaskList.Rows(J).Cells(8).Value = TaskSyncInfo(I).StopTime
                        End If
                        If TaskSyncInfo(I).NextStartTime = #12:00:00 AM# Then
                            DataGridTaskList.Rows(J).Cells(9).Value = Nothing
                        Else
                            ' An auto-start needs three things: a next start time is set, Start is
                            ' enabled (so the task is idle), and that time has passed.
                            DataGridTaskList.Rows(J).Cells(9).Value = TaskSyncInfo(I).NextStartTime

                            StartSyncCell = CType(DataGridTaskList.Rows(J).Cells(4), DataGridViewDisableButtonCell)
                            If StartSyncCell.Enabled = True And Now > TaskSyncInfo(I).NextStartTime Then
                                CompareCell = CType(DataGridTaskList.Rows(J).Cells(3), DataGridViewDisableButtonCell)
                                StopSyncCell = CType(DataGridTaskList.Rows(J).Cells(5), DataGridViewDisableButtonCell)

                                Dim ModifyTaskCell As DataGridViewDisableButtonCell
                                ModifyTaskCell = CType(DataGridTaskList.Rows(J).Cells(11), DataGridViewDisableButtonCell)

                                ' The buttons are flipped before the thread launches, so the next
                                ' tick sees Start disabled and does not launch the task again.
                                CompareCell.Enabled = False
                                StartSyncCell.Enabled = False
                                StopSyncCell.Enabled = True
                                ModifyTaskCell.Enabled = False

                                TaskSyncInfo(I).UserStop = 0
                                ' Unlike a manual start, a scheduled restart adds to RepeatCount
                                ' instead of resetting it.
                                TaskSyncInfo(I).RepeatCount = TaskSyncInfo(I).RepeatCount + 1

                                Dim RunSync As New clsTask
                                RunSync.TaskID = TaskID
                                Dim TaskSyncProcess As New Threading.Thread(AddressOf RunSync.Sync)
                                AddHandler RunSync.TaskEndEvent, AddressOf TaskFinish
                                TaskSyncProcess.Start()
                            End If
                        End If

                    End If
                Next

            Next

        Catch ex As Exception
            LogToFile("frmTaskList", "RefreshTaskList", Err.Description, Err.Number)
        End Try
    End Sub

    ''' <summary>
    ''' Called on the worker thread. Invoke runs RestoreTask on the UI thread and waits, so the grid
    ''' is never touched from the worker.
    ''' </summary>
    Private Sub TaskFinish(ByVal TaskID As Long)
        Dim d As New TaskEndCallBack(AddressOf RestoreTask)
        Me.Invoke(d, New Object() {TaskID})
    End Sub
    ''' <summary>
    ''' The signature matches TaskEndEvent's handler, so TaskFinish and RestoreTask take the same
    ''' TaskID argument.
    ''' </summary>
    Public Delegate Sub TaskEndCallBack(ByVal TaskID As Long)
    ''' <summary>
    ''' Re-enables Compare, Start and Modify and disables Stop on the first row with this TaskID. If
    ''' the row is gone (for example, after a delete), nothing changes.
    ''' </summary>
    Private Sub RestoreTask(ByVal TaskID As Long)
        On Error GoTo L0

        Dim CompareCell As DataGridViewDisableButtonCell
        Dim StartSyncCell As DataGridViewDisableButtonCell
        Dim StopSyncCell As DataGridViewDisableButtonCell, ModifyTaskCell As DataGridViewDisableButtonCell
        Dim I As Integer

        For I = 0 To DataGridTaskList.Rows.Count - 1
            If DataGridTaskList.Rows(I).Cells(1).Value = TaskID Then
                CompareCell = CType(DataGridTaskList.Rows(I).Cells(3), DataGridViewDisableButtonCell)
                StartSyncCell = CType(DataGridTaskList.Rows(I).Cells(4), DataGridViewDisableButtonCell)
                StopSyncCell = CType(DataGridTaskList.Rows(I).Cells(5), DataGridViewDisableButtonCell)
                ModifyTaskCell = CType(DataGridTaskList.Rows(I).Cells(11), DataGridViewDisableButtonCell)
                CompareCell.Enabled = True
                StartSyncCell.Enabled = True
                StopSyncCell.Enabled = False
                ModifyTaskCell.Enabled = True
                Exit For
            End If

        Next

        Exit Sub

L0:
        LogToFile("frmTaskList", "RestoreTask", Err.Description, Err.Number)
    End Sub
    Private Sub StopAllTaskThread()
        On Error GoTo L1
        Dim I As Integer
        Dim LenTaskSyncInfo As Integer

        ' If TaskSyncInfo is Nothing, reading Length raises an error that jumps to L1 and is
        ' logged.
        LenTaskSyncInfo = TaskSyncInfo.Length
        For I = 0 To LenTaskSyncInfo - 1
            ' Every slot is flagged, idle ones included, before any waiting starts.
            TaskSyncInfo(I).UserStop = 2
        Next

L0:     'Check if all thread stopped
        ' The check restarts from the first slot after each 500 ms wait, and ends only when one
        ' full pass finds no task Reading or Doing.
        For I = 0 To LenTaskSyncInfo - 1
            If TaskSyncInfo(I).Status = TaskStatus_Reading Or TaskSyncInfo(I).Status = TaskStatus_Doing Then
                Threading.Thread.Sleep(500)
                GoTo L0
            End If
        Next
        Threading.Thread.Sleep(500)
        Exit Sub
L1:
        LogToFile("frmTaskList", "StopAllTaskThread", Err.Description, Err.Number)
    End Sub
    Private Sub StopATaskThread(ByVal TaskID As Long)
        On Error GoTo L0
        Dim I As Integer

        I = GetTaskIndex(TaskID)
        ' An idle task returns at once without setting the stop flag.
        If TaskSyncInfo(I).Status <> TaskStatus_Reading And TaskSyncInfo(I).Status <> TaskStatus_Doing Then Exit Sub
        TaskSyncInfo(I).UserStop = 2

L1:     'Check if the thread stopped
        ' The status is polled every 100 ms until the worker leaves Reading/Doing; the caller is
        ' blocked until then.
        If TaskSyncInfo(I).Status = TaskStatus_Reading Or TaskSyncInfo(I).Status = TaskStatus_Doing Then
            Threading.Thread.Sleep(100)
            GoTo L1
        End If

        Threading.Thread.Sleep(100)
        Exit Sub
L0:
        LogToFile("frmTaskList", "StopATaskThread", Err.Description, Err.Number)
    End Sub

    Private Sub timerScanTaskRunInfo_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerScanTaskRunInfo.Tick
        RefreshTaskList()
    End Sub

    Private Sub frmTaskList_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is not cancelled; it waits for every worker to stop first.
        StopAllTaskThread()
    End Sub

    Private Sub QuitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        frmAbout.ShowDialog()
    End Sub

    Private Sub sortDataGridTaskList()
        ' When no column is sorted, the rows keep the query's TaskID-descending order.
        If DataGridTaskList.SortedColumn Is Nothing Then

        Else
            Dim direction As System.ComponentModel.ListSortDirection
            If DataGridTaskList.SortOrder = SortOrder.Ascending Then
                direction = ComponentModel.ListSortDirection.Ascending
            Else
                direction = ComponentModel.ListSortDirection.Descending
            End If
            ' Rows added by hand are not re-sorted automatically, so the user's last sort column
            ' and direction are applied again and the header glyph is restored.
            DataGridTaskList.Sort(DataGridTaskList.SortedColumn, direction)
            DataGridTaskList.SortedColumn.HeaderCell.SortGlyphDirection = DataGridTaskList.SortOrder
        End If
    End Sub

End Class
