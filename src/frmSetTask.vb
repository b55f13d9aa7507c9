' Edits one sync task across four tabs: the two databases, the two tables, the field mapping, and
' the sync mode and frequency. On load, GetTaskInfo reads a stored task into the form's fields, or
' keeps defaults for a new one, and the Set*Info routines then copy those fields into each tab in
' order. The cur* fields record which connection strings and tables tabs 2 and 3 were last built
' from, so that tab clicks and saving can rebuild those tabs when tab 1 has changed. Saving
' validates through CheckUserInput, writes the TaskList row and replaces the FieldMap rows through
' one OleDbDataAdapter, then closes the form.
Imports System.Data.OleDb

Public Class frmSetTask
    ''' <summary>
    ''' Zero or less means a new task. Load copies it from TaskIDForSetTask, and it picks between
    ''' the update and insert paths in cmdSave_Click and the FieldMap lookups.
    ''' </summary>
    Dim TaskID As Long          ' 任务ID
    Dim TaskName As String      ' 任务名称
    ''' <summary>
    ''' These settings only seed the controls at load. GetTaskInfo fills them from the stored row or
    ''' from defaults, and saving reads the controls again rather than these fields.
    ''' </summary>
    Dim SourceDBType As Integer
    Dim SourceDBConnStr As String
    Dim SourceTable As String
    Dim TargetDBType As Integer
    Dim TargetDBConnStr As String
    Dim TargetTable As String
    Dim SyncStyle As Integer
    Dim SyncInsert As Integer
    Dim SyncDelete As Integer
    Dim SyncUpdate As Integer
    Dim SyncRegulation As Integer
    Dim SyncInterval As Single
    Dim IntervalUnit As Integer
    Dim SQLForSourceRange As String
    Dim SQLForTargetRange As String
    Dim SQLForUpdateSource As String
    Dim SQLForUpdateTarget As String
    Dim FieldMapTable As DataTable
    ''' <summary>
    ''' Set by SetTableInfo and SetFieldMapInfo. TabSetTask_Click and cmdSave_Click compare the text
    ''' boxes with the two connection strings here to decide whether tabs 2 and 3 must be rebuilt.
    ''' </summary>
    Dim curSourceDBConnStr As String    ' 当前源数据库连接字符串
    Dim curTargetDBConnStr As String    ' 当前目标数据库连接字符串
    Dim curSourceTable As String        ' 当前源数据表
    Dim curTargetTable As String        ' 当前目标数据表
    Dim combo As ComboBox   ' 字段下拉框控件，用在“3、选择字段对应关系”
    ''' <summary>
    ''' SetFieldMapInfo replaces these with sorted GetSchema("Columns") results, or with Nothing
    ''' when a connection fails. ComboBox_SelectedIndexChanged looks up target columns in
    ''' TargetFields.
    ''' </summary>
    Dim SourceFields As DataTable = New DataTable   ' 源数据表字段
    Dim TargetFields As DataTable = New DataTable   ' 目标数据表字段
    ''' <summary>
    ''' Refilled from the internal database on each SetFieldMapInfo call. If that database cannot be
    ''' opened, the previous contents stay in place.
    ''' </summary>
    Dim FieldMapInDB As DataTable = New DataTable   ' 任务字段映射表，从数据库中获取任务的字段对应信息，表中字段同 FieldMap

    ' 窗体初始化
    Private Sub frmSetTask_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order matters. GetTaskInfo must fill the fields first, because every Set*Info reads
        ' them. SetDBInfo must build DBTypeCaption and the sample arrays before anything looks
        ' them up. Tabs 2 and 3 are built from the stored strings and table names, not from
        ' control text.
        On Error GoTo L0

        TaskID = TaskIDForSetTask           ' 获取任务ID
        GetTaskInfo()                       ' 从数据库中获取任务信息（建立“更改”现有任务的可能）
        SetDBInfo()                         ' 为标签1中的控件设置默认值
        SetDBPrompt()                       ' 为标签1中的提示标签设置默认值
        SetTableInfo(SourceDBConnStr, TargetDBConnStr, SourceTable, TargetTable)    ' 为标签2中的控件设置默认值
        SetTablePrompt()                    ' 为标签2中的提示标签设置默认值
        SetFieldMapInfo(SourceDBConnStr, TargetDBConnStr, SourceTable, TargetTable) ' 为标签3中的控件设置默认值
        SetFieldMapPrompt()                 ' 为标签3中的提示标签设置默认值
        SetOtherInfo()                      ' 为标签4中的控件设置默认值
        SetOtherPrompt()                    ' 为标签4中的提示标签设置默认值

        Exit Sub
L0:
        LogToFile("frmSetTask", "frmSetTask_Load", Err.Description, Err.Number)

    End Sub

    ' 测试数据库连接
    Private Sub cmdConnectSourceDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConnectSourceDB.Click
        ' Tests the text exactly as typed on tab 1. It does not touch the cur* fields, so a
        ' successful test does not refresh tabs 2 or 3.
        TryDBConn(txtSourceDBConnStr.Text)
    End Sub

    Private Sub cmdConnectTargetDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConnectTargetDB.Click
        TryDBConn(txtTargetDBConnStr.Text)
    End Sub

    ' 标签 1 中，源数据库类型选择事件
    Private Sub ComboSourceDBType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboSourceDBType.SelectedIndexChanged

        ' GetIndex turns the chosen caption back into a type code, so the order of the items does
        ' not have to match the codes. The code then indexes the sample array filled in SetDBInfo.
        SourceDBType = GetIndex(ComboSourceDBType.Text, DBTypeCaption)      ' 用户选择的不同类型数据库，Index 不同
        ' Any type change wipes the connection string. SetDBInfo therefore sets the type combos
        ' before it fills the connection boxes; otherwise a stored string would be erased at load.
        txtSourceDBConnStr.Text = ""
        txtSourceDBConnStrSample.Text = DBConnStrSourceSample(SourceDBType) ' DBConnStrSourceSample 数组是连接字符串范例，在 SetDBInfo 中赋值

    End Sub

    ' 标签 1 中，目标数据库类型选择事件
    Private Sub ComboTargetDBType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboTargetDBType.SelectedIndexChanged

        ' Same as the source side: the caption is mapped back to a type code, which picks the
        ' target sample string.
        TargetDBType = GetIndex(ComboTargetDBType.Text, DBTypeCaption)      ' 用户选择的不同类型数据库，Index 不同
        txtTargetDBConnStr.Text = ""
        txtTargetDBConnStrSample.Text = DBConnStrTargetSample(TargetDBType) ' DBConnStrTargetSample 数组是连接字符串范例，在 SetDBInfo 中赋值

    End Sub

    ' 标签 2 中，源数据表选择事件
    Private Sub ComboSourceTable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboSourceTable.SelectedIndexChanged

        Dim objConn As New OleDbConnection
        Dim dt As New DataTable

        On Error GoTo L0

        ' The preview uses curSourceDBConnStr, the string the table list was loaded from, rather
        ' than the text box. Picked table names therefore always come from the same connection.
        objConn = OpenConn(curSourceDBConnStr)
        If objConn Is Nothing Then
        Else
            ' The name is wrapped in brackets with any "]" doubled, so a table named a]b is
            ' queried as [a]]b]. Only the first 100 rows are loaded for the preview.
            dt = GetDataTable("SELECT top 100 * FROM [" + Replace(ComboSourceTable.Text, "]", "]]") + "]", objConn)
            DataGridSource.DataSource = dt  ' 本程序用 datagridview 控件展示表格内容
            objConn.Close()
        End If

        ' Choosing a table rebuilds the whole field map from the current text boxes and both
        ' combos. Unsaved edits in the tab 3 grid are lost and replaced by stored or name-matched
        ' mappings.
        SetTablePrompt()
        SetFieldMapInfo(txtSourceDBConnStr.Text, txtTargetDBConnStr.Text, ComboSourceTable.Text, ComboTargetTable.Text)
        SetFieldMapPrompt()     ' 选择数据表后，标签3中的字段对照表也应更新

        Exit Sub
L0:
        LogToFile("frmSetTask", "ComboSourceTable_SelectedIndexChanged", Err.Description, Err.Number)

    End Sub

    ' 标签 2 中，目标数据表选择事件
    Private Sub ComboTargetTable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboTargetTable.SelectedIndexChanged

        Dim objConn As New OleDbConnection
        Dim dt As New DataTable

        On Error GoTo L0

        ' Mirrors the source-table handler. The preview uses the connection the target table list
        ' came from.
        objConn = OpenConn(curTargetDBConnStr)
        If objConn Is Nothing Then
        Else
            dt = GetDataTable("SELECT top 100 * FROM [" + Replace(ComboTargetTable.Text, "]", "]]") + "]", objConn)
            DataGridTarget.DataSource = dt
            objConn.Close()
        End If

        ' The target choice changes which columns can be mapped, so the prompts and the tab 3 grid
        ' are rebuilt here as well.
        SetTablePrompt()
        SetFieldMapInfo(txtSourceDBConnStr.Text, txtTargetDBConnStr.Text, ComboSourceTable.Text, ComboTargetTable.Text)
        SetFieldMapPrompt()

        Exit Sub
L0:
        LogToFile("frmSetTask", "ComboTargetTable_SelectedIndexChanged", Err.Description, Err.Number)
    End Sub


    ' 选择标签时刷新
    Private Sub TabSetTask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabSetTask.Click
        On Error GoTo L0

        Dim X As Integer
        ' SelectedIndex 0 to 3 are tabs 1 to 4. Because the handler is tied to Click, it runs when
        ' a tab header is clicked, not when the tab is changed from code.
        X = TabSetTask.SelectedIndex
        Select Case X
            Case 0  ' 选择标签1时不自动刷新
            Case 1, 2   ' 用户选择标签2、3时，如发现标签1中的连接字符串有变化，自动刷新标签2、3中的内容，不必用户再用“刷新”按钮
                ' A change on either side rebuilds both tabs. The current combo texts are passed
                ' so that previously chosen table names are selected again if the new database has
                ' them.
                If txtSourceDBConnStr.Text <> curSourceDBConnStr Or txtTargetDBConnStr.Text <> curTargetDBConnStr Then
                    SetTableInfo(txtSourceDBConnStr.Text, txtTargetDBConnStr.Text, ComboSourceTable.Text, ComboTargetTable.Text)
                    SetTablePrompt()
                    SetFieldMapInfo(txtSourceDBConnStr.Text, txtTargetDBConnStr.Text, ComboSourceTable.Text, ComboTargetTable.Text)
                    SetFieldMapPrompt()
                End If
            Case 3  ' 用户选择标签4时
                ' Refreshing the prompt on entering tab 4 picks up key-field ticks changed on tab
                ' 3 since the prompt was last drawn.
                SetOtherPrompt()    ' 根据用户在标签4中的设置，更新标签4中的提示
        End Select

        Exit Sub
L0:
        LogToFile("frmSetTask", "TabSetTask_Click", Err.Description, Err.Number)
    End Sub


    ' 保存任务设置，向数据库中写入或更新
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim NewTaskID As Long
        Dim objConn As New OleDbConnection
        Dim strCmd As String
        Dim TaskList As New DataTable
        Dim FieldMap As New DataTable
        Dim TaskRow As DataRow

        On Error GoTo L0

        ' 如果用户更改了数据库连接字符串，则初始化标签2、标签3，可参考 TabSetTask_Click 的处理方法
        If txtSourceDBConnStr.Text <> curSourceDBConnStr Or txtTargetDBConnStr.Text <> curTargetDBConnStr Then
            SetTableInfo(txtSourceDBConnStr.Text, txtTargetDBConnStr.Text, ComboSourceTable.Text, ComboTargetTable.Text)
            SetTablePrompt()
            SetFieldMapInfo(txtSourceDBConnStr.Text, txtTargetDBConnStr.Text, ComboSourceTable.Text, ComboTargetTable.Text)
            SetFieldMapPrompt()
        End If

        ' CheckUserInput returns False both for hard errors and when the user answers No to a type
        ' or length warning. Either way nothing is written.
        If CheckUserInput() = False Then
            Exit Sub    ' 检查用户输入，可能出现的输入问题有不同程度的提示，有的仅提示注意，但允许保存，有的是提示错误，不允许保存
        End If

        ' 指定TaskID为现有任务ID时，更新现有任务信息
        ' 否则新建任务，并返回新建的任务ID
        objConn = OpenConn(DBSyncConnStr)    ' DBSyncConnStr 是 DBSync 内部数据库的连接字符串
        If objConn Is Nothing Then
            Exit Sub
        Else
            ' 从数据库中获取任务信息，重新保存任务或新建任务都将采用“应用修改并保存”方式。重新保存任务是将数据取出，叠加修改后应用并保存，新建任务是新增空白记录，填写各修改项，并应用保存
            strCmd = "SELECT * FROM [TaskList] Where TaskID=" & TaskID
            TaskList = GetDataTable(strCmd, objConn)
            strCmd = "SELECT * FROM [FieldMap] Where TaskID=" & TaskID
            FieldMap = GetDataTable(strCmd, objConn)

            ' For an existing task whose row can no longer be found, the save quietly stops. The
            ' connection is closed and the form stays open.
            If TaskID > 0 Then
                If TaskList Is Nothing Then
                    objConn.Close()
                    Exit Sub
                ElseIf TaskList.Rows.Count <= 0 Then
                    objConn.Close()
                    Exit Sub
                End If
                ' Changing the fetched row leaves it Modified, so adp.Update sends it through
                ' UpdateCommand. UpdateTime is written only on this path and CreateTime only on
                ' the new-task path.
                TaskRow = TaskList.Rows(0)
                SetTaskRowInfo(TaskID, TaskRow)
                TaskRow("UpdateTime") = FormatDateTime(Now, DateFormat.GeneralDate)
                SetFieldMapRowInfo(TaskID, FieldMap)
            Else
                ' The new ID is the largest stored TaskID plus one. For example, with 7 as the
                ' maximum the new task gets 8, and an empty table yields DBNull and therefore 1.
                strCmd = "SELECT Max(TaskID) as MaxTaskID FROM [TaskList]"
                Dim MaxTaskID As Object = New OleDbCommand(strCmd, objConn).ExecuteScalar()     ' 获取最大任务ID，新建任务时，任务ID = 最大任务ID + 1 
                If IsDBNull(MaxTaskID) Then
                    NewTaskID = 1
                Else
                    NewTaskID = MaxTaskID + 1
                End If

                ' A row made by NewRow and added to Rows is in the Added state, so adp.Update
                ' sends it through InsertCommand.
                TaskRow = TaskList.NewRow()
                SetTaskRowInfo(NewTaskID, TaskRow)
                TaskRow("CreateTime") = FormatDateTime(Now, DateFormat.GeneralDate)
                TaskList.Rows.Add(TaskRow)

                ' FieldMap rows are built with the same new ID, so the mapping and the task row
                ' agree before either is written.
                SetFieldMapRowInfo(NewTaskID, FieldMap)
            End If

            Dim insCmd As OleDbCommand = New OleDbCommand   ' 数据表的更新方式，是 .NET 特有的，应用更新比 VB6 风格的直接 Update 方便
            Dim updCmd As OleDbCommand = New OleDbCommand   ' 具体方法参见 MSDN http://msdn.microsoft.com/zh-cn/library/tf579hcz(v=VS.90).aspx
            Dim delCmd As OleDbCommand = New OleDbCommand

            Using adp As OleDbDataAdapter = New OleDbDataAdapter    ' adp 是 DataTable 的载体
                ' The insert column list ends with CreateTime and the update list ends with
                ' UpdateTime. An update keyed on TaskID therefore never overwrites the creation
                ' time.
                insCmd = CreateInsertCommand(objConn, "TaskList", "TaskID,TaskName,SourceDBType,SourceDBConnStr,SourceTable,TargetDBType,TargetDBConnStr,TargetTable,SyncStyle,SyncInsert,SyncDelete,SyncUpdate,SyncRegulation,SyncInterval,IntervalUnit,SQLForSourceRange,SQLForTargetRange,SQLForUpdateSource,SQLForUpdateTarget,CreateTime") ' 创建“新增”记录指令
                updCmd = CreateUpdateCommand(objConn, "TaskList", "TaskName,SourceDBType,SourceDBConnStr,SourceTable,TargetDBType,TargetDBConnStr,TargetTable,SyncStyle,SyncInsert,SyncDelete,SyncUpdate,SyncRegulation,SyncInterval,IntervalUnit,SQLForSourceRange,SQLForTargetRange,SQLForUpdateSource,SQLForUpdateTarget,UpdateTime", "TaskID")   ' 创建“更新”记录指令
                delCmd = CreateDeleteCommand(objConn, "TaskList", "TaskID")  ' 创建“删除”记录指令
                adp.InsertCommand = insCmd
                adp.UpdateCommand = updCmd  ' Update 的用处在这里
                adp.DeleteCommand = delCmd
                ' Update goes through each row by its RowState and runs the matching insert,
                ' update or delete command on the open connection.
                adp.Update(TaskList)        ' 将 TaskList 的修改更新到数据库

                ' SetFieldMapRowInfo leaves only Deleted and Added rows in FieldMap. Deleted rows
                ' are removed by their ID, new ones are inserted, and no UpdateCommand is needed.
                insCmd = CreateInsertCommand(objConn, "FieldMap", "TaskID,SourceFieldName,TargetFieldName,PrimaryKey")  ' 创建“新增”记录指令
                delCmd = CreateDeleteCommand(objConn, "FieldMap", "ID")
                adp.InsertCommand = insCmd
                adp.DeleteCommand = delCmd
                adp.UpdateCommand = Nothing
                adp.Update(FieldMap)
                ' Logging comes only after both updates have returned. An exception in either one
                ' jumps to L0 and nothing is logged as saved.
                If TaskID > 0 Then      ' 记录用户保存操作的操作日志
                    LogOperation(TaskID, LogType.SaveTask, "")
                Else
                    LogOperation(NewTaskID, LogType.AddTask, "")
                End If
            End Using

            objConn.Close()  ' 对象操作完成后关闭
        End If

        ' This line is reached only after a save. When the internal database cannot be opened,
        ' the save ends above and the form stays open, as errors that jump to L0 leave it.
        Me.Close()          ' 关闭窗体

        Exit Sub
' Any failure is logged and the connection is closed. The form stays open so the user can retry or
' cancel.
L0:
        LogToFile("frmSetTask", "cmdSave_Click", Err.Description, Err.Number)
        If Not objConn Is Nothing Then objConn.Close()
    End Sub

    ' 向任务数据表中更新任务信息
    Private Function SetTaskRowInfo(ByVal TaskID As Long, ByVal TaskRow As DataRow) As Boolean

        On Error GoTo L0
        SetTaskRowInfo = False
        ' Between BeginEdit and EndEdit the assignments are held as proposed values, and they are
        ' committed together at EndEdit.
        TaskRow.BeginEdit() ' 指示正在编辑行，使行进入可编辑模式
        TaskRow("TaskID") = TaskID
        TaskRow("TaskName") = txtTaskName.Text
        ' The type codes are worked out again from the combo captions, so they match what the user
        ' sees even if the SourceDBType and TargetDBType fields are stale.
        TaskRow("SourceDBType") = GetIndex(ComboSourceDBType.Text, DBTypeCaption)
        TaskRow("SourceDBConnStr") = txtSourceDBConnStr.Text
        TaskRow("SourceTable") = ComboSourceTable.Text
        TaskRow("TargetDBType") = GetIndex(ComboTargetDBType.Text, DBTypeCaption)
        TaskRow("TargetDBConnStr") = txtTargetDBConnStr.Text
        TaskRow("TargetTable") = ComboTargetTable.Text
        ' The sync-content boxes are saved as they are ticked, even when copy-all mode has
        ' disabled them.
        If RadioCopyAndInsert.Checked Then      ' 以下为“同步方式”，分为“全部新增”和“仅同步增量数据”，分别以 1 和 2 表示
            TaskRow("SyncStyle") = SyncStyle_CopyAndInsert
        Else
            TaskRow("SyncStyle") = SyncStyle_SyncDifference
        End If
        If chkSyncInsert.Checked Then           ' 同步内容：新增、删除和更新
            TaskRow("SyncInsert") = Logic_Yes
        Else
            TaskRow("SyncInsert") = Logic_No
        End If
        If chkSyncDelete.Checked Then
            TaskRow("SyncDelete") = Logic_Yes
        Else
            TaskRow("SyncDelete") = Logic_No
        End If
        If chkSyncUpdate.Checked Then
            TaskRow("SyncUpdate") = Logic_Yes
        Else
            TaskRow("SyncUpdate") = Logic_No
        End If
        If RadioSyncOnceOnly.Checked Then       ' 以下为“执行频度”
            TaskRow("SyncRegulation") = SyncRegulation_OnceOnly
        Else
            TaskRow("SyncRegulation") = SyncRegulation_Repeat
        End If
        ' The interval is stored as the text box holds it. CheckUserInput checks it as a number
        ' only when repeat is selected.
        TaskRow("SyncInterval") = txtSyncInterval.Text
        ' Reverses SetOtherInfo: combo index 0 is stored as unit 1, index 1 as unit 2, and so on.
        TaskRow("IntervalUnit") = ComboIntervalUnit.SelectedIndex + 1
        TaskRow("SQLForSourceRange") = txtSQLForSourceRange.Text
        TaskRow("SQLForTargetRange") = txtSQLForTargetRange.Text
        TaskRow("SQLForUpdateSource") = txtSQLForUpdateSource.Text
        TaskRow("SQLForUpdateTarget") = txtSQLForUpdateTarget.Text

        TaskRow.EndEdit()

        SetTaskRowInfo = True
        Exit Function
L0:
        LogToFile("frmSetTask", "SetTaskRowInfo", Err.Description, Err.Number)
        Exit Function
    End Function


    ' 向FieldMap数据表中更新任务信息（注意：更新字段对应表是先将原表删除，再重新添加）
    Private Function SetFieldMapRowInfo(ByVal TaskID As Long, ByVal FieldMap As DataTable) As Boolean

        Dim FieldMapRow As DataRow
        Dim X As Integer

        On Error GoTo L0

        SetFieldMapRowInfo = False

        ' Walking by index while calling Delete relies on deleted rows staying in Rows until the
        ' adapter update. The adapter then removes them with the ID-keyed delete command.
        For X = 1 To FieldMap.Rows.Count
            FieldMap.Rows(X - 1).Delete()   ' 首先删除原FieldMap中的任务信息
        Next X

        For X = 1 To DataGridFieldMap.RowCount
            ' Cell 4 holds the target name. A Nothing value compares equal to "" here, so unmapped
            ' rows are skipped. For example, a grid with 3 source columns of which 2 are mapped
            ' gives 2 new rows.
            If DataGridFieldMap.Rows(X - 1).Cells(4).Value <> "" Then   ' 添加新记录，只保存已选择目标字段的源字段
                FieldMapRow = FieldMap.NewRow()
                FieldMapRow("TaskID") = TaskID
                FieldMapRow("SourceFieldName") = DataGridFieldMap.Rows(X - 1).Cells(0).Value       ' DataGridFieldMap：标签3中的字段对照表，第1列是源字段，第5列是目标字段，第9列是主键字段
                FieldMapRow("TargetFieldName") = DataGridFieldMap.Rows(X - 1).Cells(4).Value
                ' Only a key checkbox holding True stores Logic_Yes. An unticked or never-set cell
                ' stores Logic_No.
                If DataGridFieldMap.Rows(X - 1).Cells(8).Value = True Then
                    FieldMapRow("PrimaryKey") = Logic_Yes
                Else
                    FieldMapRow("PrimaryKey") = Logic_No
                End If
                FieldMap.Rows.Add(FieldMapRow)
            End If
        Next X

        SetFieldMapRowInfo = True
        Exit Function
L0:
        LogToFile("frmSetTask", "SetFieldMapRowInfo", Err.Description, Err.Number)
        Exit Function
    End Function

    ' 检查用户输入
    Private Function CheckUserInput() As Boolean
        Dim X As Integer
        Dim FlagSelected As Boolean     ' 标记是否选择了源字段对应的目标字段
        Dim FlagKey As Boolean          ' 标记是否选择了主键字段
        Dim ErrDataType As String       ' 标记是否有字段的数据类型不符
        Dim ErrBinary As String         ' 标记是否有 Binary 字段与非 Binary 字段对应
        Dim ErrLength As String         ' 标记是否有字段的长度不符

        On Error GoTo L0

        CheckUserInput = False

        ' 检查项目1：标签1中，任务名称、连接字符串是否必选
        If txtTaskName.Text = "" Then
            MessageBox.Show("未输入任务名称，请在标签1中输入。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        ElseIf txtSourceDBConnStr.Text = "" And txtTargetDBConnStr.Text = "" Then
            MessageBox.Show("未输入数据库连接字符串，请在标签1中输入。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        ElseIf txtSourceDBConnStr.Text = "" Then
            MessageBox.Show("未输入源数据库连接字符串，请在标签1中输入。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        ElseIf txtTargetDBConnStr.Text = "" Then
            MessageBox.Show("未输入目标数据库连接字符串，请在标签1中输入。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        ' 检查项目2：标签2中，表选择是否必选
        If ComboSourceTable.SelectedIndex = -1 And ComboTargetTable.SelectedIndex = -1 Then
            MessageBox.Show("未选择数据表，请在标签2中选择。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        ElseIf ComboSourceTable.SelectedIndex = -1 Then
            MessageBox.Show("未选择源数据表，请在标签2中选择。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        ElseIf ComboTargetTable.SelectedIndex = -1 Then
            MessageBox.Show("未选择目标数据表，请在标签2中选择。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        ' 检查项目3：标签3中，字段对应关系是否已选择、是否存在可能问题
        FlagSelected = False
        FlagKey = False
        ErrDataType = ""
        ErrBinary = ""
        ErrLength = ""
        ' The single pass collects every problem row into newline-joined text, so each message
        ' lists all offending pairs at once.
        For X = 1 To DataGridFieldMap.RowCount
            ' Type and length are compared only for rows that have a target. The key flag further
            ' down counts only ticked rows that have a target, since only those are saved.
            If DataGridFieldMap.Rows(X - 1).Cells(4).Value <> "" Then
                FlagSelected = True

                ' 如果所选源字段与目标字段的数据类型不符，给出警告
                If DataGridFieldMap.Rows(X - 1).Cells(1).Value <> DataGridFieldMap.Rows(X - 1).Cells(5).Value Then
                    If ErrDataType = "" Then
                        ErrDataType = DataGridFieldMap.Rows(X - 1).Cells(0).Value & " " & DataGridFieldMap.Rows(X - 1).Cells(1).Value & " → " & DataGridFieldMap.Rows(X - 1).Cells(4).Value & " " & " " & DataGridFieldMap.Rows(X - 1).Cells(5).Value
                    Else
                        ErrDataType = ErrDataType & vbCrLf & DataGridFieldMap.Rows(X - 1).Cells(0).Value & " " & DataGridFieldMap.Rows(X - 1).Cells(1).Value & " → " & DataGridFieldMap.Rows(X - 1).Cells(4).Value & " " & " " & DataGridFieldMap.Rows(X - 1).Cells(5).Value
                    End If
                    Dim FlagSourceBinary As Boolean = False
                    Dim FlagTargetBinary As Boolean = False
                    ' InStr matches any type name containing "Binary", such as "VarBinary" or
                    ' "LongVarBinary". Mapping "LongVarBinary" to "VarWChar" therefore fills
                    ' ErrBinary and blocks the save.
                    If InStr(1, DataGridFieldMap.Rows(X - 1).Cells(1).Value, "Binary") > 0 Then  ' 检查源字段、目标字段是否为 Binary 类型
                        FlagSourceBinary = True
                    End If
                    If InStr(1, DataGridFieldMap.Rows(X - 1).Cells(5).Value, "Binary") > 0 Then
                        FlagTargetBinary = True
                    End If
                    If FlagSourceBinary <> FlagTargetBinary Then      ' 一方为 Binary、另一方不是时，无法同步，不允许保存
                        If ErrBinary = "" Then
                            ErrBinary = DataGridFieldMap.Rows(X - 1).Cells(0).Value & " " & DataGridFieldMap.Rows(X - 1).Cells(1).Value & " → " & DataGridFieldMap.Rows(X - 1).Cells(4).Value & " " & " " & DataGridFieldMap.Rows(X - 1).Cells(5).Value
                        Else
                            ErrBinary = ErrBinary & vbCrLf & DataGridFieldMap.Rows(X - 1).Cells(0).Value & " " & DataGridFieldMap.Rows(X - 1).Cells(1).Value & " → " & DataGridFieldMap.Rows(X - 1).Cells(4).Value & " " & " " & DataGridFieldMap.Rows(X - 1).Cells(5).Value
                        End If
                    End If
                End If

                ' 如果源字段最大长度（maximum length）大于目标字段最大长度，给出警告
                If Not IsDBNull(DataGridFieldMap.Rows(X - 1).Cells(3).Value) Then   ' 日期型、数值型等字段的最大长度为空值，这时需要跳过，避免报错
                    If Not IsDBNull(DataGridFieldMap.Rows(X - 1).Cells(7).Value) Then
                        ' The maximum lengths come from the schema. For example, 255 in the source
                        ' against 50 in the target adds a length warning, while 50 against 255
                        ' does not.
                        If DataGridFieldMap.Rows(X - 1).Cells(3).Value > DataGridFieldMap.Rows(X - 1).Cells(7).Value Then
                            If ErrLength = "" Then
                                ErrLength = DataGridFieldMap.Rows(X - 1).Cells(0).Value & " " & DataGridFieldMap.Rows(X - 1).Cells(3).Value & " → " & DataGridFieldMap.Rows(X - 1).Cells(4).Value & " " & DataGridFieldMap.Rows(X - 1).Cells(7).Value
                            Else
                                ErrLength = ErrLength & vbCrLf & DataGridFieldMap.Rows(X - 1).Cells(0).Value & " " & DataGridFieldMap.Rows(X - 1).Cells(3).Value & " → " & DataGridFieldMap.Rows(X - 1).Cells(4).Value & " " & DataGridFieldMap.Rows(X - 1).Cells(7).Value
                            End If
                        End If
                    End If
                End If
            End If
            If DataGridFieldMap.Rows(X - 1).Cells(8).Value = True AndAlso DataGridFieldMap.Rows(X - 1).Cells(4).Value <> "" Then
                FlagKey = True
            End If
        Next X

        If FlagSelected = False Then    ' 如果用户尚未选择源字段对应的目标字段，不允许保存设置
            MessageBox.Show("未选择源字段对应的目标字段，请在标签3中选择。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        ' Incremental mode needs at least one of insert, delete or update ticked. Copy-all mode
        ' skips this test even though its boxes keep their values.
        If RadioSyncDifference.Checked = True And (chkSyncInsert.Checked = False And chkSyncDelete.Checked = False And chkSyncUpdate.Checked = False) Then
            ' 如果用户选择了“同步方式”中的“增量同步”，但未选择任何“同步内容”，不允许保存设置
            MessageBox.Show("未选择同步内容。同步方式选择增量数据时，必须选择新增、删除或修改等同步内容，请在标签4中选择。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        If RadioSyncDifference.Checked = True And FlagKey = False Then
            ' 如果用户选择了“同步方式”中的“增量同步”，但未选择主键字段，不允许保存设置
            MessageBox.Show("未选择主键字段。同步方式选择增量数据时，必须选择主键字段，请在标签3中选择。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        ' Binary mismatches are checked before the two warning prompts, so the user is never asked
        ' to confirm a mapping that would be refused anyway.
        If ErrBinary <> "" Then
            ' 如果有 Binary 字段与非 Binary 字段对应，不允许保存设置
            MessageBox.Show("以下字段的数据类型不匹配，无法同步：" + vbCrLf + ErrBinary, "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        If ErrDataType <> "" Then
            ' 如果用户所对应的字段的数据类型不符，给出警告，用户确定 Yes 可保存设置，选择 No 则取消保存
            If MessageBox.Show("以下字段的数据类型不匹配，有可能无法同步：" + vbCrLf + ErrDataType + vbCrLf + vbCrLf + "实际能否同步，要看源数据是否能存入目标字段。比如，源数据 123、456 可以存入数值型目标字段，而 ABC、EFG 会因无法存入而报错。" + vbCrLf + vbCrLf + "您确定要这样对应吗？", "提示", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                Exit Function
            End If
        End If

        If ErrLength <> "" Then
            If MessageBox.Show("以下字段的长度有问题，有可能无法同步：" + vbCrLf + ErrLength + vbCrLf + vbCrLf + "目标字段的最大长度比源字段小，有可能无法容纳其数据，建议扩大后再同步。" + vbCrLf + vbCrLf + "您确定要这样对应吗？", "提示", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                Exit Function
            End If
        End If

        ' 检查项目4：标签4中，如果选择了重复执行，则时间间隔不能为空，必须填写具体的数字
        If RadioSyncRepeat.Checked = True Then
            ' Only repeat mode needs an interval. Blank, non-numeric and below-one values are
            ' refused in turn: "0.5" is refused, while "1" or "2.5" pass.
            If Trim(txtSyncInterval.Text) = "" Then
                MessageBox.Show("未填写时间间隔。重复执行的任务，必须填写时间间隔，请在标签4中填写。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            Else
                If Not IsNumeric(txtSyncInterval.Text) Then
                    MessageBox.Show("时间间隔不是数值，请在标签4中修正。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Function
                ElseIf CDbl(txtSyncInterval.Text) < 1 Then
                    MessageBox.Show("时间间隔不得小于1，请在标签4中修正。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Function
                End If
            End If
        End If

        CheckUserInput = True
        Exit Function
L0:
        LogToFile("frmSetTask", "CheckUserInput", Err.Description, Err.Number)
        Exit Function
    End Function

    ''' <summary>
    ''' Both boxes share SetDBPrompt, so typing in either one updates the tab 1 prompt for both
    ''' sides at once.
    ''' </summary>
    Private Sub txtSourceDBConnStr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSourceDBConnStr.TextChanged
        SetDBPrompt()
    End Sub

    Private Sub txtTargetDBConnStr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTargetDBConnStr.TextChanged
        SetDBPrompt()
    End Sub

    ' 测试数据库连接
    Public Sub TryDBConn(ByVal ConnStr As String)
        Dim objConn As New OleDbConnection

        On Error GoTo L0

        ConnStr = Trim(ConnStr)
        If ConnStr = "" Then
            MessageBox.Show("您尚未填写连接字符串，无法连接数据库，请填写后再测试。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' Substring on the last character cannot fail here, because the trimmed string was just
        ' checked to be non-empty.
        If ConnStr.Substring(ConnStr.Length - 1) <> ";" Then
            ConnStr = ConnStr + ";"
        End If

        objConn.ConnectionString = ConnStr
        objConn.Open()
        If objConn.State <> ConnectionState.Open Then
            Exit Sub
        Else
            MessageBox.Show("数据库连接成功。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        objConn.Close()


        Exit Sub
L0:
        MessageBox.Show(Err.Description, "出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ' Clearing Err keeps the caught error from lingering into later On Error checks in this
        ' form.
        Err.Clear()
        If objConn.State = ConnectionState.Open Then
            objConn.Close()
        End If
    End Sub

    ' 获取任务信息，服务于“更新现有任务”，如果是创建新任务，则不从数据库中获取信息
    Private Sub GetTaskInfo()
        ' 从TaskID中获取任务信息
        ' 将数据库中任务信息赋予变量，然后传入各设置函数

        Dim objConn As New OleDbConnection
        Dim strCmd As String
        Dim dt As New DataTable

        On Error GoTo L0

        ' 设置默认值
        TaskName = ""
        SourceDBType = DBType_Access
        SourceDBConnStr = ""
        SourceTable = ""
        TargetDBType = DBType_Access
        TargetDBConnStr = ""
        TargetTable = ""
        SyncStyle = SyncStyle_CopyAndInsert
        SyncInsert = Logic_Yes
        SyncDelete = Logic_No
        SyncUpdate = Logic_Yes
        SyncRegulation = SyncRegulation_OnceOnly
        SyncInterval = 10
        IntervalUnit = IntervalUnit_Minutes
        SQLForSourceRange = ""
        SQLForTargetRange = ""
        SQLForUpdateSource = ""
        SQLForUpdateTarget = ""
        FieldMapTable = Nothing
        ' A new task stops here without opening the internal database, so FieldMapTable stays
        ' Nothing.
        If TaskID <= 0 Then
            Exit Sub
        End If

        ' 连接数据库 
        objConn = OpenConn(DBSyncConnStr)
        If objConn Is Nothing Then
            Exit Sub
        End If

        ' 从任务设置表中获取任务信息
        strCmd = "SELECT * FROM [TaskList] Where TaskID=" & TaskID
        dt = GetDataTable(strCmd, objConn)
        ' A Nothing result or zero rows skips the copying and keeps all the defaults. Each column
        ' is then copied only when it is not DBNull.
        If dt Is Nothing Then
        ElseIf dt.Rows.Count > 0 Then
            If IsDBNull(dt.Rows(0)("TaskName")) Then
            Else
                TaskName = dt.Rows(0)("TaskName")
            End If
            If IsDBNull(dt.Rows(0)("SourceDBType")) Then
            Else
                SourceDBType = dt.Rows(0)("SourceDBType")
            End If
            If IsDBNull(dt.Rows(0)("SourceDBConnStr")) Then
            Else
                SourceDBConnStr = dt.Rows(0)("SourceDBConnStr")
            End If
            If IsDBNull(dt.Rows(0)("SourceTable")) Then
            Else
                SourceTable = dt.Rows(0)("SourceTable")
            End If
            If IsDBNull(dt.Rows(0)("TargetDBType")) Then
            Else
                TargetDBType = dt.Rows(0)("TargetDBType")
            End If
            If IsDBNull(dt.Rows(0)("TargetDBConnStr")) Then
            Else
                TargetDBConnStr = dt.Rows(0)("TargetDBConnStr")
            End If
            If IsDBNull(dt.Rows(0)("TargetTable")) Then
            Else
                TargetTable = dt.Rows(0)("TargetTable")
            End If
            If IsDBNull(dt.Rows(0)("SyncStyle")) Then
            Else
                SyncStyle = dt.Rows(0)("SyncStyle")
            End If
            If IsDBNull(dt.Rows(0)("SyncInsert")) Then
            Else
                SyncInsert = dt.Rows(0)("SyncInsert")
            End If
            If IsDBNull(dt.Rows(0)("SyncDelete")) Then
            Else
                SyncDelete = dt.Rows(0)("SyncDelete")
            End If
            If IsDBNull(dt.Rows(0)("SyncUpdate")) Then
            Else
                SyncUpdate = dt.Rows(0)("SyncUpdate")
            End If
            If IsDBNull(dt.Rows(0)("SyncRegulation")) Then
            Else
                SyncRegulation = dt.Rows(0)("SyncRegulation")
            End If
            ' The interval and unit also need IsNumeric to pass, so text that is not a number
            ' keeps the defaults 10 and IntervalUnit_Minutes.
            If IsDBNull(dt.Rows(0)("SyncInterval")) Then
            ElseIf IsNumeric(dt.Rows(0)("SyncInterval")) = False Then
            Else
                SyncInterval = dt.Rows(0)("SyncInterval")
            End If
            If IsDBNull(dt.Rows(0)("IntervalUnit")) Then
            ElseIf IsNumeric(dt.Rows(0)("IntervalUnit")) = False Then
            Else
                IntervalUnit = dt.Rows(0)("IntervalUnit")
            End If
            If IsDBNull(dt.Rows(0)("SQLForSourceRange")) Then
            Else
                SQLForSourceRange = dt.Rows(0)("SQLForSourceRange")
            End If
            If IsDBNull(dt.Rows(0)("SQLForTargetRange")) Then
            Else
                SQLForTargetRange = dt.Rows(0)("SQLForTargetRange")
            End If
            If IsDBNull(dt.Rows(0)("SQLForUpdateSource")) Then
            Else
                SQLForUpdateSource = dt.Rows(0)("SQLForUpdateSource")
            End If
            If IsDBNull(dt.Rows(0)("SQLForUpdateTarget")) Then
            Else
                SQLForUpdateTarget = dt.Rows(0)("SQLForUpdateTarget")
            End If


        End If

        ' The FieldMap rows are read whether or not a TaskList row was found.
        strCmd = "SELECT * FROM [FieldMap] Where TaskID=" & TaskID
        FieldMapTable = GetDataTable(strCmd, objConn)

        objConn.Close()

        Exit Sub
L0:
        LogToFile("frmSetTask", "GetTaskInfo", Err.Description, Err.Number)
    End Sub

    ' 设置“1、选择源数据库、目标数据库”中的默认值
    Private Sub SetDBInfo()
        ' Fills the shared DBTypeCaption and sample arrays, both indexed by type code. It then
        ' lists the eight captions in both type combos and selects the stored types.
        On Error GoTo L0

        txtTaskName.Text = TaskName
        ' Only a saved task shows its number. A new task shows placeholder text until
        ' cmdSave_Click assigns the next free ID.
        If TaskID > 0 Then
            lblTaskID.Text = TaskID
        Else
            lblTaskID.Text = "新任务，待定"
        End If

        DBTypeCaption(DBType_Access) = "Access"
        DBTypeCaption(DBType_SQLServer) = "SQL Server"
        DBTypeCaption(DBType_Oracle) = "Oracle"
        DBTypeCaption(DBType_MySQL) = "MySQL"
        DBTypeCaption(DBType_DB2) = "DB2"
        DBTypeCaption(DBType_ExcelFile) = "Excel文件（.xls .xlsx）"
        DBTypeCaption(DBType_TextFile) = "文本文件（.txt .csv等）"
        DBTypeCaption(DBType_Others) = "其它数据库"
        ' 以下数组用于提示连接字符串范例
        DBConnStrSourceSample(DBType_Access) = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=.\SampleData\source.mdb;Persist Security Info=False;"
        DBConnStrSourceSample(DBType_SQLServer) = "Provider=SQLNCLI10;Server=127.0.0.1;Database=Northwind;Uid=sa;Pwd=123456;"
        DBConnStrSourceSample(DBType_Oracle) = "Provider=msdaora;Data Source=127.0.0.1;User Id=sa;Password=123456;"
        DBConnStrSourceSample(DBType_MySQL) = "Provider=MySQLProv;Data Source=127.0.0.1;User Id=sa;Password=123456;"
        DBConnStrSourceSample(DBType_DB2) = "Provider=DB2OLEDB;Network Transport Library=TCPIP;Network Address=127.0.0.1;Initial Catalog=MyCtlg;Package Collection=MyPkgCol;Default Schema=Schema;User ID=sa;Password=123456;"
        DBConnStrSourceSample(DBType_ExcelFile) = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=.\SampleData\source.xls;Extended Properties=""Excel 8.0;HDR=YES"";"
        DBConnStrSourceSample(DBType_TextFile) = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=.\SampleData\;Extended Properties=""text;HDR=Yes;FMT=Delimited"";"
        DBConnStrSourceSample(DBType_Others) = "Provider="
        DBConnStrTargetSample(DBType_Access) = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=.\SampleData\target.mdb;Persist Security Info=False;"
        DBConnStrTargetSample(DBType_SQLServer) = "Provider=SQLNCLI10;Server=127.0.0.1;Database=Northwind;Uid=sa;Pwd=123456;"
        DBConnStrTargetSample(DBType_Oracle) = "Provider=msdaora;Data Source=127.0.0.1;User Id=sa;Password=123456;"
        DBConnStrTargetSample(DBType_MySQL) = "Provider=MySQLProv;Data Source=127.0.0.1;User Id=sa;Password=123456;"
        DBConnStrTargetSample(DBType_DB2) = "Provider=DB2OLEDB;Network Transport Library=TCPIP;Network Address=127.0.0.1;Initial Catalog=MyCtlg;Package Collection=MyPkgCol;Default Schema=Schema;User ID=sa;Password=123456;"
        DBConnStrTargetSample(DBType_ExcelFile) = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=.\SampleData\target.xls;Extended Properties=""Excel 8.0;HDR=YES"";"
        DBConnStrTargetSample(DBType_TextFile) = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=.\SampleData\;Extended Properties=""text;HDR=Yes;FMT=Delimited"";"
        DBConnStrTargetSample(DBType_Others) = "Provider="

        ComboSourceDBType.Items.Clear()
        ComboSourceDBType.Items.Add(DBTypeCaption(DBType_Access))
        ComboSourceDBType.Items.Add(DBTypeCaption(DBType_SQLServer))
        ComboSourceDBType.Items.Add(DBTypeCaption(DBType_Oracle))
        ComboSourceDBType.Items.Add(DBTypeCaption(DBType_MySQL))
        ComboSourceDBType.Items.Add(DBTypeCaption(DBType_DB2))
        ComboSourceDBType.Items.Add(DBTypeCaption(DBType_ExcelFile))
        ComboSourceDBType.Items.Add(DBTypeCaption(DBType_TextFile))
        ComboSourceDBType.Items.Add(DBTypeCaption(DBType_Others))

        ComboTargetDBType.Items.Clear()
        ComboTargetDBType.Items.Add(DBTypeCaption(DBType_Access))
        ComboTargetDBType.Items.Add(DBTypeCaption(DBType_SQLServer))
        ComboTargetDBType.Items.Add(DBTypeCaption(DBType_Oracle))
        ComboTargetDBType.Items.Add(DBTypeCaption(DBType_MySQL))
        ComboTargetDBType.Items.Add(DBTypeCaption(DBType_DB2))
        ComboTargetDBType.Items.Add(DBTypeCaption(DBType_ExcelFile))
        ComboTargetDBType.Items.Add(DBTypeCaption(DBType_TextFile))
        ComboTargetDBType.Items.Add(DBTypeCaption(DBType_Others))

        ' TaskID 0 selects the first caption on both sides. Otherwise GetSelectedIndex finds the
        ' item whose text is the caption of the stored type code.
        If TaskID = 0 Then
            ComboSourceDBType.SelectedIndex = 0
            ComboTargetDBType.SelectedIndex = 0
        Else
            ComboSourceDBType.SelectedIndex = GetSelectedIndex(DBTypeCaption(SourceDBType), ComboSourceDBType)
            ComboTargetDBType.SelectedIndex = GetSelectedIndex(DBTypeCaption(TargetDBType), ComboTargetDBType)
        End If

        ' This must follow the combo selection, because selecting a type clears the connection
        ' box. Setting the text also raises TextChanged, which refreshes the tab 1 prompt.
        txtSourceDBConnStr.Text = SourceDBConnStr
        txtTargetDBConnStr.Text = TargetDBConnStr

        Exit Sub
L0:
        LogToFile("frmSetTask", "SetDBInfo", Err.Description, Err.Number)
    End Sub

    ' 设置“2、选择源数据表、目标数据表”中的默认值
    Private Sub SetTableInfo(ByVal strSourceDB As String, ByVal strTargetDB As String, ByVal strSourceTable As String, ByVal strTargetTable As String)

        Dim X As Integer
        Dim objConn As New OleDbConnection
        Dim dtTables As New DataTable       ' datatable 与 dataset 不同，datatable 是一个表，dataset是所有表的集合，ds 可包含多个 dt
        Dim dtSource As New DataTable      ' 源数据表
        Dim dtTarget As New DataTable      ' 目标数据表

        On Error GoTo L0

        ComboSourceTable.Items.Clear()      ' 清空源数据表的下拉列表，尚未连接数据库前，先不显示
        ComboTargetTable.Items.Clear()      ' 清空目标数据表的下拉列表
        DataGridSource.DataSource = Nothing ' 清空源数据表的datagridview内容
        DataGridTarget.DataSource = Nothing ' 清空目标数据表的datagridview内容
        lblTablePrompt.Text = "正在连接数据库，请稍等！" ' 更新标签2中的提示
        ' DoEvents lets the waiting prompt and the emptied grids repaint before the slower schema
        ' calls block the UI thread.
        My.Application.DoEvents()           ' 主动将控制权交给操作系统，可以加快界面更新

        curSourceDBConnStr = strSourceDB    ' 记录当前源数据库连接字符串，如果用户在标签1中修改了数据库连接字符串，标签2中需要更新
        curSourceTable = strSourceTable
        ' The flag starts False and becomes True only after OpenConn returns a connection, so a
        ' failed open leaves the prompt showing the error text.
        SourceDBConnStrOK = False           ' 连接成功标记
        objConn = OpenConn(curSourceDBConnStr)
        If objConn Is Nothing Then
        Else
            SourceDBConnStrOK = True
            dtTables = objConn.GetSchema("Tables")                                   ' 获取表，返回类型为 datatable
            For X = 1 To dtTables.Rows.Count
                ' Only rows whose TABLE_TYPE trims and lowercases to "table" are listed, so views
                ' and system tables never appear in the combo.
                If LCase(Trim(dtTables.Rows(X - 1)("TABLE_TYPE"))) = "table" Then   ' 只处理属性为 table 的表，避免将 system table 也处理
                    If IsDBNull(dtTables.Rows(X - 1)("TABLE_NAME")) Then
                    Else
                        ComboSourceTable.Items.Add(dtTables.Rows(X - 1)("TABLE_NAME"))      ' 获取所有表名，写入源数据表的下拉列表
                    End If
                End If
            Next X
            If Trim(curSourceTable) = "" Then
                ComboSourceTable.SelectedIndex = -1
            Else
                ' GetSelectedIndex gives -1 when the old name is not in the new list. Setting a
                ' different index also raises ComboSourceTable_SelectedIndexChanged, which loads
                ' its own preview and field map.
                ComboSourceTable.SelectedIndex = GetSelectedIndex(curSourceTable, ComboSourceTable)
                If ComboSourceTable.SelectedIndex <> -1 Then            ' 设置源数据表的下拉列表默认值，并查询数据填入源数据表的 datagridview 控件中
                    dtSource = GetDataTable("SELECT top 100 * FROM [" + Replace(curSourceTable, "]", "]]") + "]", objConn)
                    DataGridSource.DataSource = dtSource
                End If
            End If

            objConn.Close()
        End If

        curTargetDBConnStr = strTargetDB    ' 与源数据库内容基本相同
        curTargetTable = strTargetTable
        TargetDBConnStrOK = False
        objConn = OpenConn(curTargetDBConnStr)
        ' If the target cannot be opened, the target combo and preview stay empty. The flag stays
        ' False for the caller's SetTablePrompt.
        If objConn Is Nothing Then
            Exit Sub
        Else
            TargetDBConnStrOK = True
        End If
        dtTables = objConn.GetSchema("Tables")
        For X = 1 To dtTables.Rows.Count
            If LCase(Trim(dtTables.Rows(X - 1)("TABLE_TYPE"))) = "table" Then
                If IsDBNull(dtTables.Rows(X - 1)("TABLE_NAME")) Then
                Else
                    ComboTargetTable.Items.Add(dtTables.Rows(X - 1)("TABLE_NAME"))
                End If
            End If
        Next X
        If Trim(curTargetTable) = "" Then
            ComboTargetTable.SelectedIndex = -1
        Else
            ComboTargetTable.SelectedIndex = GetSelectedIndex(curTargetTable, ComboTargetTable)
            If ComboTargetTable.SelectedIndex <> -1 Then
                dtTarget = GetDataTable("SELECT top 100 * FROM [" + Replace(curTargetTable, "]", "]]") + "]", objConn)
                DataGridTarget.DataSource = dtTarget
            End If
        End If
        objConn.Close()

        Exit Sub
L0:
        LogToFile("frmSetTask", "SetTableInfo", Err.Description, Err.Number)
    End Sub

    ' 设置“3、选择字段对应关系”中的默认值
    Private Sub SetFieldMapInfo(ByVal strSourceDB As String, ByVal strTargetDB As String, ByVal strSourceTable As String, ByVal strTargetTable As String)
        Dim X As Integer
        Dim objConn As New OleDbConnection
        Dim strCmd As String
        Dim pk As String = ""
        Dim strArr() As String
        Dim AlreadyInFieldMapInDB() As DataRow
        Dim AlreadyInTargetFields() As DataRow

        On Error GoTo L0

        lblFieldPrompt.Text = "正在获取字段对应关系，请稍等！"

        ' Clearing both tables first means a failed connection leaves Nothing behind. The later
        ' branches and ComboBox_SelectedIndexChanged check for that before using them.
        SourceFields = Nothing
        TargetFields = Nothing
        DataGridFieldMap.Rows.Clear()   ' 清空字段对应表
        ' Target_COLUMN_NAME is the combo column whose item list is the set of target fields
        ' offered in every row.
        Target_COLUMN_NAME.Items.Clear()    ' 清空字段对应表中的下拉列表
        My.Application.DoEvents()

        curSourceDBConnStr = strSourceDB
        curSourceTable = strSourceTable
        curTargetDBConnStr = strTargetDB
        curTargetTable = strTargetTable

        ' 设置 datagridfieldmap 内各个列的宽度
        DataGridFieldMap.Columns("Source_COLUMN_NAME").Width = DataGridFieldMap.Width * 0.14
        DataGridFieldMap.Columns("Source_DATA_TYPE").Width = DataGridFieldMap.Width * 0.1
        DataGridFieldMap.Columns("Source_IS_NULLABLE").Width = DataGridFieldMap.Width * 0.09
        DataGridFieldMap.Columns("Source_CHARACTER_MAXIMUM_LENGTH").Width = DataGridFieldMap.Width * 0.1
        DataGridFieldMap.Columns("Target_COLUMN_NAME").Width = DataGridFieldMap.Width * 0.15
        DataGridFieldMap.Columns("Target_DATA_TYPE").Width = DataGridFieldMap.Width * 0.1
        DataGridFieldMap.Columns("Target_IS_NULLABLE").Width = DataGridFieldMap.Width * 0.09
        DataGridFieldMap.Columns("Target_CHARACTER_MAXIMUM_LENGTH").Width = DataGridFieldMap.Width * 0.1
        DataGridFieldMap.Columns("Source_PrimaryKey").Width = DataGridFieldMap.Width * 0.1

        ' 连接数据库并获取源数据表字段结构，第3元素是指定的表名，其余为默认值
        SourceDBConnStrOK = False
        objConn = OpenConn(curSourceDBConnStr)
        If objConn Is Nothing Then
        Else
            SourceDBConnStrOK = True
            ' The Columns schema restrictions are catalog, schema, table and column. Only the
            ' table slot is filled, so all columns of that table are returned.
            strArr = {Nothing, Nothing, curSourceTable, Nothing}    ' 注意指定多个参数的方法
            SourceFields = objConn.GetSchema("Columns", strArr)
            ' pk is searched further down for "[" & name & "]", so a column is pre-ticked only
            ' when its bracketed name appears in this text.
            pk = GetPrimaryKey(curSourceTable, objConn)              ' 获取主键字段
            ' The sort only affects DefaultView. ToTable copies the rows in that order, so later
            ' loops see columns in ordinal order.
            SourceFields.DefaultView.Sort = "ORDINAL_POSITION ASC"  ' 将字段按位置序号排序，将排序后的表备份到 SourceFields 中
            SourceFields = SourceFields.DefaultView.ToTable()
            objConn.Close()
        End If

        ' 连接数据库并获取目标数据表字段结构，基本同上
        TargetDBConnStrOK = False
        objConn = OpenConn(curTargetDBConnStr)
        If objConn Is Nothing Then
        Else
            TargetDBConnStrOK = True
            strArr = {Nothing, Nothing, strTargetTable, Nothing}
            TargetFields = objConn.GetSchema("Columns", strArr)
            TargetFields.DefaultView.Sort = "ORDINAL_POSITION ASC"
            TargetFields = TargetFields.DefaultView.ToTable()
            ' The blank first item lets a row be unmapped. Rows whose target stays blank are
            ' skipped by validation and by the save.
            Target_COLUMN_NAME.Items.Add("")                                                    ' 在下拉列表中添加空白默认值
            For Each dr As DataRow In TargetFields.Rows
                Target_COLUMN_NAME.Items.Add(dr("COLUMN_NAME"))
            Next
            objConn.Close()
        End If

        ' 获取数据库中保存的字段映射设置
        objConn = OpenConn(DBSyncConnStr)
        If objConn Is Nothing Then
        Else
            ' A new task's ID matches no stored rows, so FieldMapInDB comes back empty and the
            ' name-matching branch below is used.
            strCmd = "SELECT * FROM [FieldMap] Where [TaskID]=" & TaskID            ' 任务在 DBSync 内部数据库中都有一个唯一任务ID，新建任务时检索不到已有记录
            FieldMapInDB = GetDataTable(strCmd, objConn)
            objConn.Close()
        End If

        ' 将源数据表中的字段、目标数据表中的字段写入 DataGridFieldMap 中
        If SourceFields Is Nothing Then
        ElseIf SourceFields.Rows.Count <= 0 Then
        Else
            For Each dr As DataRow In SourceFields.Rows
                X = DataGridFieldMap.Rows.Add()
                DataGridFieldMap.Rows(X).Cells(0).Value = dr("COLUMN_NAME")
                ' DATA_TYPE is a number that is shown through the OleDbType enum name, such as 130
                ' shown as "WChar". Validation and the key lock compare these names.
                DataGridFieldMap.Rows(X).Cells(1).Value = CType(dr("DATA_TYPE"), OleDb.OleDbType).ToString()
                DataGridFieldMap.Rows(X).Cells(2).Value = dr("IS_NULLABLE")
                DataGridFieldMap.Rows(X).Cells(3).Value = dr("CHARACTER_MAXIMUM_LENGTH")
                Dim AlreadyInFieldMap As Boolean = False        ' 是否 FieldMap 中已有记录
                Dim AlreadyInTarget As Boolean = False          ' 是否目标数据表包含此字段（判断这个来设置只读）
                If TargetFields Is Nothing Then
                ElseIf TargetFields.Rows.Count > 0 Then
                    ' With stored mappings for this task, only a column that has a stored row gets
                    ' a target, and only if that target still exists. With none stored, a target
                    ' column of the same name is picked.
                    If FieldMapInDB.Rows.Count > 0 Then
                        ' Single quotes are doubled for the Select filter, so a column named
                        ' O'Neil is looked up as 'O''Neil'.
                        AlreadyInFieldMapInDB = FieldMapInDB.Select("SourceFieldName='" & Replace(dr("COLUMN_NAME"), "'", "''") & "'")  ' select 用于从数据表中获取符合特定条件的记录
                        If AlreadyInFieldMapInDB.Length > 0 Then
                            AlreadyInFieldMap = True
                            AlreadyInTargetFields = TargetFields.Select("COLUMN_NAME='" & Replace(AlreadyInFieldMapInDB(0)("TargetFieldName"), "'", "''") & "'")
                            If AlreadyInTargetFields.Length > 0 Then
                                AlreadyInTarget = True
                            End If
                        End If
                    Else
                        AlreadyInTargetFields = TargetFields.Select("COLUMN_NAME='" & Replace(dr("COLUMN_NAME"), "'", "''") & "'")
                        If AlreadyInTargetFields.Length > 0 Then
                            AlreadyInTarget = True
                        End If
                    End If
                End If
                ' The key checkbox is locked when there is no target, or when either side's type
                ' name is exactly "Binary".
                If AlreadyInTarget = True Then
                    DataGridFieldMap.Rows(X).Cells(4).Value = AlreadyInTargetFields(0)("COLUMN_NAME")
                    DataGridFieldMap.Rows(X).Cells(5).Value = CType(AlreadyInTargetFields(0)("DATA_TYPE"), OleDb.OleDbType).ToString()
                    DataGridFieldMap.Rows(X).Cells(6).Value = AlreadyInTargetFields(0)("IS_NULLABLE")
                    DataGridFieldMap.Rows(X).Cells(7).Value = AlreadyInTargetFields(0)("CHARACTER_MAXIMUM_LENGTH")
                    If DataGridFieldMap.Rows(X).Cells(1).Value = "Binary" OrElse DataGridFieldMap.Rows(X).Cells(5).Value = "Binary" Then
                        DataGridFieldMap.Rows(X).Cells(8).ReadOnly = True
                    Else
                        DataGridFieldMap.Rows(X).Cells(8).ReadOnly = False
                    End If
                Else
                    DataGridFieldMap.Rows(X).Cells(8).ReadOnly = True   ' 设置主键字段的只读性，不能对应目标字段时则不可编辑
                End If

                ' A stored key flag wins over the schema. Only without a stored row does the
                ' source table's primary key decide; for example, pk containing "[ID]" ticks the
                ' ID row.
                If AlreadyInFieldMap = True Then
                    If Not IsDBNull(AlreadyInFieldMapInDB(0)("PrimaryKey")) AndAlso AlreadyInFieldMapInDB(0)("PrimaryKey") = Logic_Yes Then
                        DataGridFieldMap.Rows(X).Cells(8).Value = True  ' 直接获取数据库中保存的状态，上次是什么这次就是什么
                    Else
                        DataGridFieldMap.Rows(X).Cells(8).Value = False
                    End If
                ElseIf InStr(1, pk, "[" & dr("COLUMN_NAME") & "]") > 0 Then
                    DataGridFieldMap.Rows(X).Cells(8).Value = True          ' 数据库中没有对应关系记录，则以源数据表的主键为准，其余为 False
                Else
                    DataGridFieldMap.Rows(X).Cells(8).Value = False
                End If
            Next
        End If

        Exit Sub
L0:
        LogToFile("frmSetTask", "SetFieldMapInfo", Err.Description, Err.Number)
    End Sub

    ' 设置“4、选择同步方式及频度”中的默认值
    Private Sub SetOtherInfo()
        On Error GoTo L0

        If SyncStyle = 0 Or SyncStyle = SyncStyle_CopyAndInsert Then      ' 同步方式，代码 0 和 1 都是“全部新增”
            RadioCopyAndInsert.Checked = True
            RadioSyncDifference.Checked = False
            chkSyncInsert.Enabled = False
            chkSyncDelete.Enabled = False
            chkSyncUpdate.Enabled = False
        ElseIf SyncStyle = SyncStyle_SyncDifference Then
            RadioCopyAndInsert.Checked = False
            RadioSyncDifference.Checked = True
            chkSyncInsert.Enabled = True
            chkSyncDelete.Enabled = True
            chkSyncUpdate.Enabled = True
        End If
        ' Values other than Logic_No and Logic_Yes leave the checkbox as it is.
        If SyncInsert = Logic_No Then
            chkSyncInsert.Checked = False
        ElseIf SyncInsert = Logic_Yes Then
            chkSyncInsert.Checked = True
        End If
        If SyncDelete = Logic_No Then
            chkSyncDelete.Checked = False
        ElseIf SyncDelete = Logic_Yes Then
            chkSyncDelete.Checked = True
        End If
        If SyncUpdate = Logic_No Then
            chkSyncUpdate.Checked = False
        ElseIf SyncUpdate = Logic_Yes Then
            chkSyncUpdate.Checked = True
        End If

        If SyncRegulation = 0 Or SyncRegulation = SyncRegulation_OnceOnly Then    ' 同步频度类似，0、1 都是指只执行一次
            RadioSyncOnceOnly.Checked = True
            RadioSyncRepeat.Checked = False
            txtSyncInterval.Enabled = False
            ComboIntervalUnit.Enabled = False
        ElseIf SyncRegulation = SyncRegulation_Repeat Then
            RadioSyncOnceOnly.Checked = False
            RadioSyncRepeat.Checked = True
            txtSyncInterval.Enabled = True
            ComboIntervalUnit.Enabled = True
        End If

        ' The Single is shown as text, for example 10 as "10", and it is read back as text by
        ' SetTaskRowInfo.
        txtSyncInterval.Text = SyncInterval
        ComboIntervalUnit.SelectedIndex = IntervalUnit - 1              ' 时间单位：IntervalUnit 从 1 开始，ComboIntervalUnit 的序号从 0 开始

        txtSQLForSourceRange.Text = SQLForSourceRange
        txtSQLForTargetRange.Text = SQLForTargetRange
        txtSQLForUpdateSource.Text = SQLForUpdateSource
        txtSQLForUpdateTarget.Text = SQLForUpdateTarget

        Exit Sub
L0:
        LogToFile("frmSetTask", "SetOtherInfo", Err.Description, Err.Number)
    End Sub

    ''' <summary>
    ''' Every tab 4 option change redraws the prompt, which depends on the content boxes, the style
    ''' and the key ticks together.
    ''' </summary>
    Private Sub chkSyncInsert_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSyncInsert.CheckedChanged
        SetOtherPrompt()    ' 任一选项发生变化时，都要动态更新标签4中的提示
    End Sub

    Private Sub chkSyncDelete_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSyncDelete.CheckedChanged
        SetOtherPrompt()
    End Sub

    Private Sub chkSyncUpdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSyncUpdate.CheckedChanged
        SetOtherPrompt()
    End Sub

    ''' <summary>
    ''' The two style radios each toggle the content checkboxes. Whichever one fires, the boxes end
    ''' up enabled exactly when incremental mode is on, and they keep their ticks while disabled.
    ''' </summary>
    Private Sub RadioSyncDifference_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioSyncDifference.CheckedChanged
        If RadioSyncDifference.Checked = False Then
            chkSyncInsert.Enabled = False
            chkSyncDelete.Enabled = False
            chkSyncUpdate.Enabled = False
        ElseIf RadioSyncDifference.Checked = True Then
            chkSyncInsert.Enabled = True
            chkSyncDelete.Enabled = True
            chkSyncUpdate.Enabled = True
        End If
        SetOtherPrompt()    ' 更新标签4中的提示
    End Sub

    ''' <summary>
    ''' Mirror of RadioSyncDifference_CheckedChanged, so the outcome does not depend on which radio
    ''' event fires first.
    ''' </summary>
    Private Sub RadioCopyAndInsert_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioCopyAndInsert.CheckedChanged
        If RadioCopyAndInsert.Checked = False Then
            chkSyncInsert.Enabled = True
            chkSyncDelete.Enabled = True
            chkSyncUpdate.Enabled = True
        ElseIf RadioCopyAndInsert.Checked = True Then
            chkSyncInsert.Enabled = False
            chkSyncDelete.Enabled = False
            chkSyncUpdate.Enabled = False
        End If
        SetOtherPrompt()
    End Sub

    ' 测试 SQL 语句，检查是否能正确执行，以确定同步范围，源数据
    Private Sub cmdTestSQLForSourceRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestSQLForSourceRange.Click
        Dim ConnStr As String
        Dim strSQL As String
        Dim objConn As New OleDbConnection
        Dim dt As DataTable

        On Error GoTo L0

        ConnStr = Trim(txtSourceDBConnStr.Text)      ' 获取源数据库连接字符串
        strSQL = Trim(txtSQLForSourceRange.Text)    ' 获取用户所写源数据 SQL 范围限定语句
        If ConnStr = "" Then
            MessageBox.Show("您尚未填写源数据库连接字符串，请到标签1填写后再测试。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If strSQL = "" Then
            MessageBox.Show("您尚未填写 SQL 语句，请填写后再测试。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The missing-semicolon rule is the same as in TryDBConn, and it is safe because blank
        ' strings were refused above.
        If ConnStr.Substring(ConnStr.Length - 1) <> ";" Then
            ConnStr = ConnStr + ";"                             ' 连接字符串自动加上 ; 号结束
        End If

        objConn.ConnectionString = ConnStr            ' 连接数据库
        objConn.Open()
        If objConn.State <> ConnectionState.Open Then
            Exit Sub        ' 如果数据库没有成功连接，退出
        Else
            ' A Nothing result from GetDataTable is reported as a read failure. Otherwise the row
            ' count is taken as the number of rows the range would include.
            dt = GetDataTable(strSQL, objConn)           ' 成功连接数据库后，执行用户所写的 SELECT 语句
            If dt Is Nothing Then
                MessageBox.Show("读取数据失败，请检查 SQL 语句及源数据库的连接字符串。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("读取数据成功，该 SQL 语句限定参与同步的记录数为：" & dt.Rows.Count, "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
        objConn.Close()              ' 关闭数据库

        Exit Sub
L0:
        MessageBox.Show(Err.Description, "出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Err.Clear()
        If objConn.State = ConnectionState.Open Then
            objConn.Close()
        End If
    End Sub

    ' 测试 SQL 语句，检查是否能正确执行，以对源数据库数据作相应调整
    Private Sub cmdTestSQLForUpdateSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestSQLForUpdateSource.Click
        Dim X As Integer
        Dim ConnStr As String
        Dim strSQL() As String
        Dim objConn As New OleDbConnection
        Dim cmd As New OleDbCommand

        On Error GoTo L0

        If Trim(txtSourceDBConnStr.Text) = "" Then
            MessageBox.Show("您尚未填写源数据库连接字符串，请到标签1填写后再测试。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If Trim(txtSQLForUpdateSource.Text) = "" Then
            MessageBox.Show("您尚未填写 SQL 语句，请填写后再测试。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ConnStr = Trim(txtSourceDBConnStr.Text)
        If ConnStr.Substring(ConnStr.Length - 1) <> ";" Then
            ConnStr = ConnStr + ";"
        End If

        objConn.ConnectionString = ConnStr
        objConn.Open()
        ' The text is split at every semicolon. "UPDATE a SET x=1;UPDATE b SET y=2;" gives three
        ' pieces, and the trailing empty one is skipped.
        strSQL = Split(txtSQLForUpdateSource.Text, ";")     ' 用分号将语句分成数组，用户可能同时测试多条 update 语句，逐条执行之
        For X = LBound(strSQL) To UBound(strSQL)    ' 逐条执行 update 语句，跳过空白语句（如最后一条语句结尾有分号）
            If Trim(strSQL(X)) = "" Then
            ElseIf objConn.State = ConnectionState.Open Then
                cmd.Connection = objConn
                cmd.CommandText = strSQL(X)
                cmd.ExecuteNonQuery()       ' ExecuteNonQuery 供 insert、update、delete 等非 select 语句使用
            End If
        Next
        MessageBox.Show("SQL 语句执行成功。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)

        objConn.Close()

        Exit Sub
L0:
        MessageBox.Show(Err.Description, "出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Err.Clear()
        If objConn.State = ConnectionState.Open Then
            objConn.Close()
        End If
    End Sub

    ' 测试 SQL 语句，检查是否能正确执行，以对目标数据库数据作相应调整
    ' 其余基本同 源数据库语句测试

    Private Sub cmdTestSQLForUpdateTarget_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestSQLForUpdateTarget.Click
        Dim X As Integer
        Dim ConnStr As String
        Dim strSQL() As String
        Dim objConn As New OleDbConnection
        Dim cmd As New OleDbCommand

        On Error GoTo L0

        If Trim(txtTargetDBConnStr.Text) = "" Then
            MessageBox.Show("您尚未填写目标数据库连接字符串，请到标签1填写后再测试。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If Trim(txtSQLForUpdateTarget.Text) = "" Then
            MessageBox.Show("您尚未填写 SQL 语句，请填写后再测试。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ConnStr = Trim(txtTargetDBConnStr.Text)
        If ConnStr.Substring(ConnStr.Length - 1) <> ";" Then
            ConnStr = ConnStr + ";"
        End If

        objConn.ConnectionString = ConnStr
        objConn.Open()
        strSQL = Split(txtSQLForUpdateTarget.Text, ";")
        For X = LBound(strSQL) To UBound(strSQL)
            If Trim(strSQL(X)) = "" Then
            ElseIf objConn.State = ConnectionState.Open Then
                cmd.Connection = objConn
                cmd.CommandText = strSQL(X)
                cmd.ExecuteNonQuery()
            End If
        Next
        MessageBox.Show("SQL 语句执行成功。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)

        objConn.Close()

        Exit Sub
L0:
        MessageBox.Show(Err.Description, "出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Err.Clear()
        If objConn.State = ConnectionState.Open Then
            objConn.Close()
        End If
    End Sub


    ' 测试 SQL 语句，检查是否能正确执行，以确定同步范围，目标数据
    Private Sub cmdTestSQLForTargetRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestSQLForTargetRange.Click
        Dim ConnStr As String
        Dim strSQL As String
        Dim objConn As New OleDbConnection
        Dim dt As DataTable

        On Error GoTo L0

        ConnStr = Trim(txtTargetDBConnStr.Text)      ' 获取目标数据库连接字符串
        strSQL = Trim(txtSQLForTargetRange.Text)    ' 获取用户所写目标数据 SQL 范围限定语句
        If ConnStr = "" Then
            MessageBox.Show("您尚未填写目标数据库连接字符串，请到标签1填写后再测试。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If strSQL = "" Then
            MessageBox.Show("您尚未填写 SQL 语句，请填写后再测试。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If ConnStr.Substring(ConnStr.Length - 1) <> ";" Then
            ConnStr = ConnStr + ";"                             ' 连接字符串自动加上 ; 号结束
        End If

        objConn.ConnectionString = ConnStr            ' 连接数据库
        objConn.Open()
        If objConn.State <> ConnectionState.Open Then
            Exit Sub        ' 如果数据库没有成功连接，退出
        Else
            dt = GetDataTable(strSQL, objConn)           ' 成功连接数据库后，执行用户所写的 SELECT 语句
            If dt Is Nothing Then
                MessageBox.Show("读取数据失败，请检查 SQL 语句及目标数据库的连接字符串。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("读取数据成功，该 SQL 语句限定参与同步的记录数为：" & dt.Rows.Count, "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
        objConn.Close()              ' 关闭数据库

        Exit Sub
L0:
        MessageBox.Show(Err.Description, "出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Err.Clear()
        If objConn.State = ConnectionState.Open Then
            objConn.Close()
        End If
    End Sub

    ' “更多范例”，转至相应网页链接
    Private Sub cmdMoreConnStr1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoreConnStr1.Click
        Process.Start("http://www.vendor-site.example/dbsync.htm")
    End Sub

    ' 同 cmdMoreConnStr1
    Private Sub cmdMoreConnStr2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoreConnStr2.Click
        Process.Start("http://www.vendor-site.example/dbsync.htm")
    End Sub

    ' 执行频度切换时，时间间隔控件随之切换
    Private Sub RadioSyncOnceOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioSyncOnceOnly.CheckedChanged
        If RadioSyncOnceOnly.Checked = False Then
            txtSyncInterval.Enabled = True
            ComboIntervalUnit.Enabled = True
        ElseIf RadioSyncOnceOnly.Checked = True Then
            txtSyncInterval.Enabled = False
            ComboIntervalUnit.Enabled = False
        End If
    End Sub

    Private Sub RadioSyncRepeat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioSyncRepeat.CheckedChanged
        If RadioSyncRepeat.Checked = False Then
            txtSyncInterval.Enabled = False
            ComboIntervalUnit.Enabled = False
        ElseIf RadioSyncRepeat.Checked = True Then
            txtSyncInterval.Enabled = True
            ComboIntervalUnit.Enabled = True
        End If
    End Sub

    ' 动态控制标签1中的提示，提示文字随时更新
    Private Sub SetDBPrompt()
        If txtSourceDBConnStr.Text = "" And txtTargetDBConnStr.Text = "" Then
            lblDBPrompt.Text = "提示：请输入数据库的连接字符串，并测试是否可连接。"
        ElseIf txtSourceDBConnStr.Text = "" Then
            lblDBPrompt.Text = "提示：请输入源数据库的连接字符串，并测试是否可连接。"
        ElseIf txtTargetDBConnStr.Text = "" Then
            lblDBPrompt.Text = "提示：请输入目标数据库的连接字符串，并测试是否可连接。"
        Else
            lblDBPrompt.Text = ""
        End If
    End Sub

    ' 动态控制标签2中的提示，提示文字随时更新
    Private Sub SetTablePrompt()
        ' When both flags are True and both tables are selected, the label is cleared.
        If SourceDBConnStrOK And TargetDBConnStrOK Then
            If ComboSourceTable.SelectedIndex = -1 And ComboTargetTable.SelectedIndex = -1 Then
                lblTablePrompt.Text = "提示：数据库已连接，请选择源数据表、目标数据表。"
            ElseIf ComboSourceTable.SelectedIndex = -1 Then
                lblTablePrompt.Text = "提示：数据库已连接，请选择源数据表。"
            ElseIf ComboTargetTable.SelectedIndex = -1 Then
                lblTablePrompt.Text = "提示：数据库已连接，请选择目标数据表。"
            Else
                lblTablePrompt.Text = ""
            End If
        ElseIf SourceDBConnStrOK = False And TargetDBConnStrOK = False Then
            lblTablePrompt.Text = "提示：无法连接数据库，请检查数据库连接字符串。"
        ElseIf SourceDBConnStrOK = False Then
            lblTablePrompt.Text = "提示：无法连接源数据库，请检查源数据库连接字符串。"
        ElseIf TargetDBConnStrOK = False Then
            lblTablePrompt.Text = "提示：无法连接目标数据库，请检查目标数据库连接字符串。"
        End If
    End Sub


    ' 动态控制标签3中的提示，提示文字随时更新
    Private Sub SetFieldMapPrompt()
        If ComboSourceTable.SelectedIndex = -1 And ComboTargetTable.SelectedIndex = -1 Then
            lblFieldPrompt.Text = "提示：尚未选择源数据表、目标数据表，请选择。"
        ElseIf ComboSourceTable.SelectedIndex = -1 Then
            lblFieldPrompt.Text = "提示：尚未选择源数据表，请选择。"
        ElseIf ComboTargetTable.SelectedIndex = -1 Then
            lblFieldPrompt.Text = "提示：尚未选择目标数据表，请选择。"
        Else
            lblFieldPrompt.Text = ""
        End If
    End Sub

    ' 关闭窗体。不保存设置
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Closes without writing anything to the internal database.
        Me.Close()
    End Sub

    ' 动态更新标签4中的提示，提示文字随时更新
    Private Sub SetOtherPrompt()
        On Error GoTo L0

        If RadioSyncDifference.Checked = True Then
            Dim X As Integer
            Dim FlagKey As Boolean = False
            For X = 1 To DataGridFieldMap.RowCount
                ' Any ticked key row counts here, mapped or not; the scan stops at the first one.
                If DataGridFieldMap.Rows(X - 1).Cells(8).Value = True Then
                    FlagKey = True
                    Exit For
                End If
            Next

            If chkSyncInsert.Checked = False And chkSyncDelete.Checked = False And chkSyncUpdate.Checked = False Then
                lblOtherPrompt.Text = "提示：选择增量同步方式时，必须选择新增、删除或修改等同步内容，请选择。"
            ElseIf FlagKey = False Then
                lblOtherPrompt.Text = "提示：选择增量同步方式时，必须选择主键字段，请回到标签3选择。"
            ElseIf chkSyncDelete.Checked = True Then
                lblOtherPrompt.Text = "提示：选择了同步删除，目标记录如果没有对应的源记录就会被删除，请知悉。"
            Else
                lblOtherPrompt.Text = ""
            End If
        Else
            lblOtherPrompt.Text = ""
        End If

        Exit Sub
L0:
        LogToFile("frmSetTask", "SetOtherPrompt", Err.Description, Err.Number)
    End Sub

    ' 解决多次选择同一个下拉列表单元格不出现下拉功能的问题
    Private Sub DataGridFieldMap_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridFieldMap.EditingControlShowing
        If TypeOf e.Control Is DataGridViewComboBoxEditingControl Then      ' 如果当前控件是下拉列表单元格
            Dim cmb As DataGridViewComboBoxEditingControl = CType(e.Control, DataGridViewComboBoxEditingControl)
            RemoveHandler cmb.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged     ' 先取消事件处理，避免重复添加
            AddHandler cmb.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged        ' 添加事件处理程序
        End If
    End Sub

    ''' <summary>
    ''' When a row's target name changes, fills that row's target type, nullability and length. A
    ''' blank or unknown name clears them, unticks the key and locks it.
    ''' </summary>
    Private Sub ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim cmb As DataGridViewComboBoxEditingControl = CType(sender, DataGridViewComboBoxEditingControl)

        On Error GoTo L0
        With cmb   ' 针对 comboxeditingcontrol，进行下列操作
            Dim Row As Integer = cmb.EditingControlRowIndex
            ' The editing control's text holds the newly chosen name before the grid commits it to
            ' cell 4, so the lookup uses the new choice.
            Dim textStr As String = (CType(cmb, ComboBox)).Text
            If TargetFields Is Nothing Then
            ElseIf TargetFields.Rows.Count > 0 Then
                Dim AlreadyInTargetFields() As DataRow
                AlreadyInTargetFields = TargetFields.Select("COLUMN_NAME='" + Replace(textStr, "'", "''") + "'")
                If AlreadyInTargetFields.Length > 0 Then
                    DataGridFieldMap.Rows(Row).Cells(5).Value = CType(AlreadyInTargetFields(0)("DATA_TYPE"), OleDb.OleDbType).ToString()
                    DataGridFieldMap.Rows(Row).Cells(6).Value = AlreadyInTargetFields(0)("IS_NULLABLE")
                    DataGridFieldMap.Rows(Row).Cells(7).Value = AlreadyInTargetFields(0)("CHARACTER_MAXIMUM_LENGTH")
                    If DataGridFieldMap.Rows(Row).Cells(1).Value = "Binary" OrElse DataGridFieldMap.Rows(Row).Cells(5).Value = "Binary" Then
                        DataGridFieldMap.Rows(Row).Cells(8).ReadOnly = True
                    Else
                        DataGridFieldMap.Rows(Row).Cells(8).ReadOnly = False
                    End If
                Else
                    DataGridFieldMap.Rows(Row).Cells(5).Value = ""
                    DataGridFieldMap.Rows(Row).Cells(6).Value = ""
                    DataGridFieldMap.Rows(Row).Cells(7).Value = ""
                    DataGridFieldMap.Rows(Row).Cells(8).Value = False
                    DataGridFieldMap.Rows(Row).Cells(8).ReadOnly = True
                End If
            Else
                DataGridFieldMap.Rows(Row).Cells(5).Value = ""
                DataGridFieldMap.Rows(Row).Cells(6).Value = ""
                DataGridFieldMap.Rows(Row).Cells(7).Value = ""
                DataGridFieldMap.Rows(Row).Cells(8).Value = False
                DataGridFieldMap.Rows(Row).Cells(8).ReadOnly = True
            End If

        End With

        Exit Sub
L0:
        LogToFile("frmSetTask", "ComboBox_SelectedIndexChanged", Err.Description, Err.Number)
    End Sub

    ''' <summary>
    ''' An attached handler, even an empty one, stops DataGridView from showing its default error
    ''' dialog when a preview value cannot be displayed.
    ''' </summary>
    Private Sub DataGridSource_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridSource.DataError

    End Sub

    ''' <summary>
    ''' Same as the source preview: errors in the target preview grid are ignored without a dialog.
    ''' </summary>
    Private Sub DataGridTarget_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridTarget.DataError

    End Sub
End Class
