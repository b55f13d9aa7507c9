Imports System.Data.OleDb
Public Class frmViewLog
    ''' <summary>
    ''' Set from basPublic.TaskIDForOperateLog each time the grid loads, so the delete button
    ''' removes the logs of the same task the grid shows.
    ''' </summary>
    Dim TaskID As Int64

    Private Sub frmViewLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetDataGridForOperateLog()
    End Sub
    ''' <summary>
    ''' Binds the task's log rows to the grid, joined to Operation for a readable caption and sorted
    ''' newest first; if no connection opens, the grid keeps its old contents.
    ''' </summary>
    Private Sub SetDataGridForOperateLog()
        Dim cnConnection As New OleDbConnection
        Dim tblTable As New DataTable
        On Error GoTo Err_Handle

        TaskID = basPublic.TaskIDForOperateLog

        cnConnection = basPublic.OpenConn(basPublic.DBSyncConnStr)
        If cnConnection Is Nothing Then
            Exit Sub
        End If

        ' The inner join drops log rows whose Operation code has no match in the Operation table.
        tblTable = basPublic.GetDataTable("SELECT b.Caption as Operation,a.OperateTime,a.Description FROM OperateLog a ,Operation b where a.TaskID=" & _
        TaskID & " AND a.Operation=b.Operation order by a.OperateTime desc", cnConnection)
        DataGridOperateLog.DataSource = tblTable
        cnConnection.Close()
        Exit Sub
Err_Handle:
        LogToFile("frmViewLog", "SetDataGridForOperateLog", Err.Description, Err.Number)
        cnConnection.Close()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim cnConnection As New System.Data.OleDb.OleDbConnection
        Dim cmdCommand As New OleDbCommand
        Dim strSQL As String

        On Error GoTo Err_Handle

        ' Any answer other than Yes leaves the log untouched.
        If MessageBox.Show("您确定要删除操作日志吗？", "提示", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
            Exit Sub
        End If
        cnConnection = basPublic.OpenConn(basPublic.DBSyncConnStr)

        cmdCommand.Connection = cnConnection
        ' Removes every log row of the task, not just the selected grid row.
        strSQL = "Delete from [OperateLog] where TaskID =" & TaskID
        cmdCommand.CommandText = strSQL
        cmdCommand.ExecuteNonQuery()

        cnConnection.Close()
        '重新显示操作日志
        SetDataGridForOperateLog()

        Exit Sub
Err_Handle:
        LogToFile("frmViewLog", "cmdDelete_Click", Err.Description, Err.Number)
        If Not cnConnection Is Nothing Then cnConnection.Close()

    End Sub
End Class
