' Synchronizes or compares one configured table pair over OleDb connections, using task settings
' and a field map read from the configuration database. CheckTask validates the settings with
' zero-row queries. Sync and Compare open one reader on each side, sorted by the mapped key
' columns. In difference mode they walk the two readers in step like a merge join, advancing
' whichever side holds the smaller key. Sync buffers inserts, deletes and updates in three
' DataTables and writes them in batches through SubmitToTarget, while Compare only records the
' differences for display. SourceHasData and TargetHasData carry reader state between SkipNullKey,
' the Decide methods and the Next methods.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

''' <summary>
''' Sync and Compare each reload the task settings and the field map themselves, so neither depends
''' on an earlier CheckTask call. CheckTask only validates the settings and asks for confirmation.
''' Each run reports its progress through TaskSyncInfo or TaskCompareInfo and announces its end
''' through TaskEndEvent.
''' </summary>
Public Class clsTask


    ''' <summary>
    ''' Key of the task row in TaskList and FieldMap. Every public method builds its configuration
    ''' queries from it, so it has to be set before CheckTask, Sync or Compare runs.
    ''' </summary>
    Public TaskID As Long

    ''' <summary>
    ''' Position of this task's progress record in TaskSyncInfo, looked up by Sync. OnRowUpdated
    ''' uses it to raise the counters while the adapter writes, so it must be set before the first
    ''' SubmitToTarget call.
    ''' </summary>
    Dim TaskIndex As Integer
    ''' <summary>
    ''' Task mode read from the SyncStyle column. Sync and Compare only test for
    ''' SyncStyle_CopyAndInsert, so any other value takes the key-ordered merge path. Each public
    ''' method resets it to copy mode before loading the task row.
    ''' </summary>
    Dim SyncStyle As Integer
    ''' <summary>
    ''' These three switches are compared with Logic_Yes and Logic_No and enable inserting, deleting
    ''' and updating in difference mode. A null column in the task row leaves the Logic_No value
    ''' that Sync or Compare set beforehand.
    ''' </summary>
    Dim SyncInsert As Integer
    Dim SyncDelete As Integer
    Dim SyncUpdate As Integer

    ''' <summary>
    ''' Kept at class level so the Finally blocks can close the readers. The Decide and Next methods
    ''' receive them again as parameters.
    ''' </summary>
    Dim SourceReader As OleDbDataReader
    Dim TargetReader As OleDbDataReader

    '将要写入目标数据源的新增/删除/修改后数据，累积到一定笔数后写入数据源
    Dim AddedData As New DataTable
    ''' <summary>
    ''' DeletedData rows carry only key values, because CopyTargetRowToTarget fills nothing else.
    ''' AddedData and ModifiedData rows carry the full mapped source row. Sync replaces all three
    ''' with empty tables whose columns follow the target select list.
    ''' </summary>
    Dim DeletedData As New DataTable
    Dim ModifiedData As New DataTable


    ''' <summary>
    ''' Built once per Sync run on the target connection and reused by every SubmitToTarget batch of
    ''' that run.
    ''' </summary>
    Dim InsertCommand As New OleDbCommand
    Dim UpdateCommand As New OleDbCommand
    Dim DeleteCommand As New OleDbCommand

    Dim SourceHasData As Boolean    '判断源数据阅读器是否还有
    Dim TargetHasData As Boolean    '判断目标数据阅读器是否还有
    Dim FieldMap As New DataTable        '字段映射表
    ''' <summary>
    ''' Key rows come first in FieldMap, so in both readers the key columns occupy positions 0 to
    ''' PrimaryFieldMapRows.Length-1 and the other mapped columns follow them.
    ''' </summary>
    Dim PrimaryFieldMapRows() As DataRow        '主健字段映射信息行（从FieldMap数组，按主健=1选出）
    Dim OtherFieldMapRows() As DataRow        '非主健字段映射信息行（从FieldMap数组，按主健<>1选出）

    ''' <summary>
    ''' 检查任务设置的正确性
    ''' </summary>
    ''' <returns>返回true表示检查通过，false表示检查不通过</returns>
    Public Function CheckTask(ByVal CompareOnly As Boolean) As Boolean

        Dim i As Long
        Dim ConnObj As New OleDbConnection
        Dim DataObj As New DataTable
        Dim SqlStr As String
        Dim SourceTable As String
        Dim TargetTable As String
        Dim SourceSQL As String
        Dim TargetSQL As String
        Dim SourceFields As String
        Dim TargetFields As String
        Dim SourcePrimaryKeyFields As String
        Dim TargetPrimaryKeyFields As String
        Dim SourceSelectFields As String
        Dim TargetSelectFields As String
        Dim SourceConnObj As New OleDbConnection
        Dim TargetConnObj As New OleDbConnection

        Dim DataRow As DataRow

        ' Starts as False so that every early Exit Function and any caught exception leave the
        ' result False. Only the final confirmation step sets True.
        CheckTask = False

        Try
            SourceTable = ""
            TargetTable = ""
            SourceSQL = ""
            TargetSQL = ""
            SourceFields = ""
            TargetFields = ""
            SourcePrimaryKeyFields = ""
            TargetPrimaryKeyFields = ""
            SourceSelectFields = ""
            TargetSelectFields = ""

            ' Default mode until the task row is read. If the configuration connection fails, it
            ' stays in copy mode.
            SyncStyle = SyncStyle_CopyAndInsert

            '获得数据库连接对象
            ConnObj = OpenConn(DBSyncConnStr)
            ' A Nothing connection is treated as failure. The field lists then stay empty, so the
            ' missing-mapping message below is what the user sees.
            If Not (ConnObj Is Nothing) Then

                '获得任务连接信息
                SqlStr = "SELECT * FROM [TaskList] Where TaskID=" & TaskID
                ' Rows(0) assumes the task row exists. An empty result raises an error that the
                ' Catch block reports.
                DataObj = GetDataTable(SqlStr, ConnObj)
                SourceTable = DataObj.Rows(0).Item("SourceTable")
                TargetTable = DataObj.Rows(0).Item("TargetTable")
                If Not IsDBNull(DataObj.Rows(0).Item("SQLForSourceRange")) Then
                    SourceSQL = DataObj.Rows(0).Item("SQLForSourceRange")
                End If
                If Not IsDBNull(DataObj.Rows(0).Item("SQLForTargetRange")) Then
                    TargetSQL = DataObj.Rows(0).Item("SQLForTargetRange")
                End If
                SyncStyle = DataObj.Rows(0).Item("SyncStyle")

                '查找字段映射信息
                SqlStr = "SELECT * FROM [FieldMap] where TaskID=" & TaskID & " order by PrimaryKey desc"
                ' Ordering by PrimaryKey descending puts the rows marked 1 ahead of those marked
                ' 0. The select lists built below therefore start with the key columns, which is
                ' where the comparison logic reads keys from.
                FieldMap = GetDataTable(SqlStr, ConnObj)
                If Not (FieldMap Is Nothing) Then
                    ' Each FieldMap row adds one source name and one target name at the same
                    ' position, so the two lists pair up column by column. For example, rows
                    ' (ID→Code) and (Name→Title) give 'ID,Name' and 'Code,Title'.
                    If FieldMap.Rows.Count > 0 Then

                        '取出所有的字段名，组成源和目标的字段列表
                        For Each DataRow In FieldMap.Rows
                            '源字段列表
                            If SourceFields = "" Then
                                SourceFields = DataRow.Item("SourceFieldName")
                            Else
                                SourceFields = SourceFields & "," & DataRow.Item("SourceFieldName")
                            End If
                            '目标字段列表
                            If TargetFields = "" Then
                                TargetFields = DataRow.Item("TargetFieldName")
                            Else
                                TargetFields = TargetFields & "," & DataRow.Item("TargetFieldName")
                            End If
                        Next

                        '取出主健的字段名，组成源和目标的主健字段列表
                        PrimaryFieldMapRows = FieldMap.Select("PrimaryKey=1")
                        ' The key lists feed both the ORDER BY clauses and the count of key
                        ' columns, so their order decides how both readers are sorted and how keys
                        ' are compared.
                        If PrimaryFieldMapRows.Length > 0 Then
                            For i = 0 To PrimaryFieldMapRows.Length - 1
                                '所有主健字段上，根据主健字段顺序循环
                                If SourcePrimaryKeyFields = "" Then
                                    SourcePrimaryKeyFields = PrimaryFieldMapRows(i).Item("SourceFieldName")
                                Else
                                    SourcePrimaryKeyFields = SourcePrimaryKeyFields & "," & PrimaryFieldMapRows(i).Item("SourceFieldName")
                                End If
                                If TargetPrimaryKeyFields = "" Then
                                    TargetPrimaryKeyFields = PrimaryFieldMapRows(i).Item("TargetFieldName")
                                Else
                                    TargetPrimaryKeyFields = TargetPrimaryKeyFields & "," & PrimaryFieldMapRows(i).Item("TargetFieldName")
                                End If
                            Next i
                        End If

                        '校验都用主键；增量插入则用所有字段
                        If SyncStyle = SyncStyle_SyncDifference Then
                            '如果是增量，且只删除，则源、目标都只用到主健
                            If SyncInsert = Logic_No AndAlso SyncDelete = Logic_Yes AndAlso SyncUpdate = Logic_No Then
                                ' With only deletion enabled, nothing but keys is needed: deletes
                                ' are matched by key, and no column values are compared or copied,
                                ' so both sides select only the key columns.
                                SourceSelectFields = SourcePrimaryKeyFields
                                TargetSelectFields = TargetPrimaryKeyFields
                            Else
                                SourceSelectFields = SourceFields
                                TargetSelectFields = TargetFields
                            End If
                        Else
                            SourceSelectFields = SourceFields
                            TargetSelectFields = TargetFields
                        End If
                    End If
                End If

                ConnObj.Close()

            End If

            ' Both lists are empty when the configuration connection failed or the task has no
            ' FieldMap rows.
            If SourceFields = "" OrElse TargetFields = "" Then
                MessageBox.Show("缺少字段对应信息，请检查任务设置。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If

            ' Difference mode cannot merge the two sides without keys to sort and compare by, so a
            ' key is required only in that mode.
            If SyncStyle = SyncStyle_SyncDifference Then
                If SourcePrimaryKeyFields = "" OrElse TargetPrimaryKeyFields = "" Then
                    MessageBox.Show("同步方式是增量同步，但缺少主健字段，请检查任务设置。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Function
                End If
            End If

            ' DataObj still holds the task row loaded above. A failed configuration connection
            ' never reaches this point, because the empty field lists already exited.
            SourceConnObj = OpenConn(DataObj.Rows(0).Item("SourceDBConnStr"))
            If SourceConnObj Is Nothing Then
                MessageBox.Show("无法连接源数据库，请检查任务设置。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            Else
                If Not (SourceSQL = "") Then
                    ' 'where 1<0' is never true, so the query returns no rows yet still makes the
                    ' database parse the select list and the range SQL. Range SQL is wrapped as
                    ' derived table a, so the mapped names must be columns of its result.
                    SqlStr = "SELECT " & SourceSelectFields & " FROM (" & SourceSQL & ") a where 1<0"
                Else
                    SqlStr = "SELECT " & SourceSelectFields & " FROM [" & SourceTable & "] where 1<0"
                End If
                If SourcePrimaryKeyFields <> "" Then
                    '只检查主健字段的数据类型兼容即可
                    SqlStr = SqlStr & " Order by " & SourcePrimaryKeyFields
                End If
                '为防止海量数据，只获取0行（因为不需要获取全部数据）
                SourceReader = GetDataReader(SqlStr, SourceConnObj)
                ' A Nothing reader is treated as a failed query. The SQL text is included in the
                ' message so the failing statement can be read.
                If SourceReader Is Nothing Then
                    SourceConnObj.Close()
                    MessageBox.Show("无法读取源数据表" & SourceTable & "，请检查任务设置。读取数据的 SQL 语句：" & SqlStr, "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Function
                Else
                    '关闭源数据源
                    SourceReader.Close()
                    SourceConnObj.Close()
                End If
            End If

            TargetConnObj = OpenConn(DataObj.Rows(0).Item("TargetDBConnStr"))
            If TargetConnObj Is Nothing Then
                MessageBox.Show("无法连接目标数据库，请检查任务设置。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            Else
                If SyncStyle = SyncStyle_CopyAndInsert Then
                    '全量同步，目标读取方式与源不同，不考虑目标的 SQL 设置(只要表名即可），否则插入数据时不需要排序
                    SqlStr = "SELECT " & TargetFields & " FROM [" & TargetTable & "] where 1<0"
                Else
                    '增量同步
                    If Not (TargetSQL = "") Then
                        SqlStr = "SELECT " & TargetFields & " FROM (" & TargetSQL & ") a where 1<0"
                    Else
                        SqlStr = "SELECT " & TargetFields & " FROM [" & TargetTable & "] where 1<0"
                    End If
                    If TargetPrimaryKeyFields <> "" Then
                        '只检查主健字段的数据类型兼容即可
                        SqlStr = SqlStr & " Order by " & TargetPrimaryKeyFields
                    End If
                End If
                ' Same zero-row test on the target side. In copy mode only the table name and all
                ' mapped target columns are checked.
                TargetReader = GetDataReader(SqlStr, TargetConnObj)
                If TargetReader Is Nothing Then
                    TargetConnObj.Close()
                    MessageBox.Show("无法读取目标数据表" & TargetTable & "，请检查任务设置。读取数据的 SQL 语句：" & SqlStr, "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Function
                Else
                    TargetReader.Close()
                    TargetConnObj.Close()
                End If
            End If

            ' CompareOnly skips the backup warning because Compare never writes to the target.
            ' Otherwise True requires an explicit Yes, and No leaves the result False.
            If CompareOnly Then
                CheckTask = True
            Else
                If MessageBox.Show("同步前，最好备份目标数据库，以防数据丢失。您确定要同步吗？", "提示", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    CheckTask = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("检查任务设置期间出错，请查看出错日志。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The message box comes first, then the Err details are logged with the task number;
            ' the result stays False.
            LogToFile("clsTask", "CheckTask", Err.Description & " 源出错模块：" & Err.Source & " 任务号：" & TaskID, Err.Number)
        Finally
            ' Closes whatever is still open on every exit path, including the early Exit Function
            ' branches and the Catch path.
            If Not (SourceReader Is Nothing) Then
                If Not SourceReader.IsClosed Then SourceReader.Close()
            End If
            If Not (TargetReader Is Nothing) Then
                If Not TargetReader.IsClosed Then TargetReader.Close()
            End If
            If Not (ConnObj Is Nothing) Then
                If ConnObj.State = ConnectionState.Open Then
                    ConnObj.Close()
                End If
            End If
            If Not (SourceConnObj Is Nothing) Then
                If SourceConnObj.State = ConnectionState.Open Then
                    SourceConnObj.Close()
                End If
            End If
            If Not (TargetConnObj Is Nothing) Then
                If TargetConnObj.State = ConnectionState.Open Then
                    TargetConnObj.Close()
                End If
            End If
        End Try

    End Function


    ''' <summary>
    ''' 开始同步
    ''' </summary>
    Public Sub Sync()

        Dim i As Long
        Dim ConnObj As New OleDbConnection
        Dim DataObj As New DataTable
        Dim SqlStr As String
        Dim SourceTable As String
        Dim TargetTable As String
        Dim SourceSQL As String
        Dim TargetSQL As String
        Dim UpdateSourceSQL As String
        Dim UpdateTargetSQL As String
        Dim SourceFields As String
        Dim TargetFields As String
        Dim SourcePrimaryKeyFields As String
        Dim TargetPrimaryKeyFields As String
        Dim SourceSelectFields As String
        Dim TargetSelectFields As String
        Dim TargetOtherFields As String
        Dim SourceConnObj As New OleDbConnection
        Dim TargetConnObj As New OleDbConnection
        Dim UpdateSQLCommand As New OleDbCommand
        Dim DataRow As DataRow

        Try

            SourceTable = ""
            TargetTable = ""
            SourceSQL = ""
            TargetSQL = ""
            UpdateSourceSQL = ""
            UpdateTargetSQL = ""
            SourceFields = ""
            TargetFields = ""
            SourcePrimaryKeyFields = ""
            TargetPrimaryKeyFields = ""
            SourceSelectFields = ""
            TargetSelectFields = ""
            TargetOtherFields = ""

            ' Every run restarts from copy mode with all three switches off, so a null switch in
            ' the task row means that operation is disabled.
            SyncStyle = SyncStyle_CopyAndInsert
            SyncInsert = Logic_No
            SyncDelete = Logic_No
            SyncUpdate = Logic_No

            ' Progress counters live in the shared TaskSyncInfo array, indexed by this task's
            ' position. They are zeroed here before anything is read.
            TaskIndex = GetTaskIndex(TaskID)
            TaskSyncInfo(TaskIndex).SourcePassedCount = 0
            TaskSyncInfo(TaskIndex).TargetPassedCount = 0
            TaskSyncInfo(TaskIndex).InsertCount = 0
            TaskSyncInfo(TaskIndex).DeleteCount = 0
            TaskSyncInfo(TaskIndex).UpdateCount = 0

            '获得数据库连接对象
            ConnObj = OpenConn(DBSyncConnStr)
            If Not (ConnObj Is Nothing) Then

                '获得任务连接信息
                SqlStr = "SELECT * FROM [TaskList] Where TaskID=" & TaskID
                DataObj = GetDataTable(SqlStr, ConnObj)
                SourceTable = DataObj.Rows(0).Item("SourceTable")
                TargetTable = DataObj.Rows(0).Item("TargetTable")
                If Not IsDBNull(DataObj.Rows(0).Item("SQLForSourceRange")) Then
                    SourceSQL = DataObj.Rows(0).Item("SQLForSourceRange")
                End If
                If Not IsDBNull(DataObj.Rows(0).Item("SQLForTargetRange")) Then
                    TargetSQL = DataObj.Rows(0).Item("SQLForTargetRange")
                End If
                ' Both post-run statements are loaded here but executed only after a normal
                ' finish: the first on the source connection, the second on the target connection.
                If Not IsDBNull(DataObj.Rows(0).Item("SQLForUpdateSource")) Then
                    UpdateSourceSQL = DataObj.Rows(0).Item("SQLForUpdateSource")
                End If
                If Not IsDBNull(DataObj.Rows(0).Item("SQLForUpdateTarget")) Then
                    UpdateTargetSQL = DataObj.Rows(0).Item("SQLForUpdateTarget")
                End If
                SyncStyle = DataObj.Rows(0).Item("SyncStyle")
                If Not IsDBNull(DataObj.Rows(0).Item("SyncInsert")) Then
                    SyncInsert = DataObj.Rows(0).Item("SyncInsert")
                End If
                If Not IsDBNull(DataObj.Rows(0).Item("SyncDelete")) Then
                    SyncDelete = DataObj.Rows(0).Item("SyncDelete")
                End If
                If Not IsDBNull(DataObj.Rows(0).Item("SyncUpdate")) Then
                    SyncUpdate = DataObj.Rows(0).Item("SyncUpdate")
                End If

                '查找字段映射信息
                SqlStr = "SELECT * FROM [FieldMap] where TaskID=" & TaskID & " order by PrimaryKey desc,ID asc"
                ' Ordering by PrimaryKey desc and then ID keeps the key columns first and the
                ' remaining columns in ID order. Column positions in the readers and in the buffer
                ' tables follow this order.
                FieldMap = GetDataTable(SqlStr, ConnObj)
                PrimaryFieldMapRows = FieldMap.Select("PrimaryKey=1")
                ' Rows whose PrimaryKey is null or 0 are the value columns. Their count decides
                ' how many columns after the keys DecideSyncOperation checks for changes.
                OtherFieldMapRows = FieldMap.Select("PrimaryKey is null OR PrimaryKey=0")
                If Not (FieldMap Is Nothing) Then
                    If FieldMap.Rows.Count > 0 Then

                        '取出所有的字段名，组成源和目标的字段列表
                        For Each DataRow In FieldMap.Rows
                            '源字段列表
                            If SourceFields = "" Then
                                SourceFields = DataRow.Item("SourceFieldName")
                            Else
                                SourceFields = SourceFields & "," & DataRow.Item("SourceFieldName")
                            End If
                            '目标字段列表
                            If TargetFields = "" Then
                                TargetFields = DataRow.Item("TargetFieldName")
                            Else
                                TargetFields = TargetFields & "," & DataRow.Item("TargetFieldName")
                            End If
                        Next

                        '取出主健的字段名，组成源和目标的主健字段列表
                        If PrimaryFieldMapRows.Length > 0 Then
                            For i = 0 To PrimaryFieldMapRows.Length - 1
                                '所有主健字段上，根据主健字段顺序循环
                                If SourcePrimaryKeyFields = "" Then
                                    SourcePrimaryKeyFields = PrimaryFieldMapRows(i).Item("SourceFieldName")
                                Else
                                    SourcePrimaryKeyFields = SourcePrimaryKeyFields & "," & PrimaryFieldMapRows(i).Item("SourceFieldName")
                                End If
                                If TargetPrimaryKeyFields = "" Then
                                    TargetPrimaryKeyFields = PrimaryFieldMapRows(i).Item("TargetFieldName")
                                Else
                                    TargetPrimaryKeyFields = TargetPrimaryKeyFields & "," & PrimaryFieldMapRows(i).Item("TargetFieldName")
                                End If
                            Next i
                        End If

                        '校验都用主键；增量插入则用所有字段
                        If SyncStyle = SyncStyle_SyncDifference Then
                            '如果是增量，且只删除，则源、目标都只用到主健
                            If SyncInsert = Logic_No AndAlso SyncDelete = Logic_Yes AndAlso SyncUpdate = Logic_No Then
                                SourceSelectFields = SourcePrimaryKeyFields
                                TargetSelectFields = TargetPrimaryKeyFields
                            Else
                                SourceSelectFields = SourceFields
                                TargetSelectFields = TargetFields
                            End If
                        Else
                            SourceSelectFields = SourceFields
                            TargetSelectFields = TargetFields
                        End If
                    End If
                End If

                '查找非主健的字段映射信息
                If OtherFieldMapRows.Length > 0 Then
                    ' Only non-key target columns in FieldMap order. CreateUpdateCommand receives
                    ' them separately from the key list.
                    For i = 0 To OtherFieldMapRows.Length - 1
                        If TargetOtherFields = "" Then
                            TargetOtherFields = OtherFieldMapRows(i).Item("TargetFieldName")
                        Else
                            TargetOtherFields = TargetOtherFields & "," & OtherFieldMapRows(i).Item("TargetFieldName")
                        End If
                    Next
                End If

                ConnObj.Close()

            End If

            '记录同步状态为“同步中”
            TaskSyncInfo(TaskIndex).Status = TaskStatus_Reading
            TaskSyncInfo(TaskIndex).StatusDesc = SyncStatusDesc(TaskStatus_Reading)
            ' StopTime and NextStartTime are reset to Date.MinValue so no value from an earlier
            ' run remains while this one is in progress.
            TaskSyncInfo(TaskIndex).StartTime = Now()
            TaskSyncInfo(TaskIndex).StopTime = Date.MinValue
            TaskSyncInfo(TaskIndex).NextStartTime = Date.MinValue
            LogOperation(TaskID, StartSync, "")

            '从源数据库获取数据，准备扫描
            SourceConnObj = OpenConn(DataObj.Rows(0).Item("SourceDBConnStr"))
            ' When range SQL is set, it replaces the table name and is wrapped as derived table a.
            If Not (SourceSQL = "") Then
                SqlStr = "SELECT " & SourceSelectFields & " FROM (" & SourceSQL & ") a"
            Else
                SqlStr = "SELECT " & SourceSelectFields & " FROM [" & SourceTable & "]"
            End If
            '统计总笔数
            TaskSyncInfo(TaskIndex).SourceRowCount = GetDataScalar("select count(*) from (" & SqlStr & ") b ", SourceConnObj)
            ' The count is taken before ORDER BY is appended, so derived table b contains no ORDER
            ' BY; several SQL engines reject ORDER BY inside a derived table. In this class the
            ' row counts are used only in the progress and log text.
            If SourcePrimaryKeyFields <> "" Then
                SqlStr = SqlStr & " Order by " & SourcePrimaryKeyFields
            End If
            ' Both readers must return rows sorted by their key lists, because the merge advances
            ' whichever side holds the smaller key. Rows that arrive out of key order are not
            ' paired with their match.
            SourceReader = GetDataReader(SqlStr, SourceConnObj)

            '创建目标连接对象，初始化目标数据集
            TargetConnObj = OpenConn(DataObj.Rows(0).Item("TargetDBConnStr"))

            ' In copy mode the target query selects nothing, so TargetRowCount is 0 and the target
            ' reader is empty. Rows are only added to the target in this mode.
            If SyncStyle = SyncStyle_CopyAndInsert Then
                '全量同步
                SqlStr = "SELECT " & TargetSelectFields & " FROM [" & TargetTable & "] where 1<0"
            Else
                '增量同步
                If Not (TargetSQL = "") Then
                    SqlStr = "SELECT " & TargetSelectFields & " FROM (" & TargetSQL & ") a"
                Else
                    SqlStr = "SELECT " & TargetSelectFields & " FROM [" & TargetTable & "]"
                End If
            End If
            '统计总笔数
            TaskSyncInfo(TaskIndex).TargetRowCount = GetDataScalar("select count(*) from (" & SqlStr & ") b ", TargetConnObj)
            If TargetPrimaryKeyFields <> "" Then
                SqlStr = SqlStr & " Order by " & TargetPrimaryKeyFields
            End If
            TargetReader = GetDataReader(SqlStr, TargetConnObj)

            ' 'where 1<0' gives empty tables whose columns follow TargetSelectFields. The three
            ' buffers therefore get the target's column names and types, and values copied by
            ' position line up.
            SqlStr = "SELECT " & TargetSelectFields & " FROM [" & TargetTable & "] where 1<0"
            AddedData = GetDataTable(SqlStr, TargetConnObj)
            DeletedData = GetDataTable(SqlStr, TargetConnObj)
            ModifiedData = GetDataTable(SqlStr, TargetConnObj)

            ' 分别创建插入、更新和删除对象
            InsertCommand = CreateInsertCommand(TargetConnObj, TargetTable, TargetFields)
            ' The insert command gets every mapped target column. The update command gets value
            ' columns plus keys, and the delete command gets only the keys, matching what each
            ' buffer holds.
            UpdateCommand = CreateUpdateCommand(TargetConnObj, TargetTable, TargetOtherFields, TargetPrimaryKeyFields)
            DeleteCommand = CreateDeleteCommand(TargetConnObj, TargetTable, TargetPrimaryKeyFields)

            TaskSyncInfo(TaskIndex).Status = TaskStatus_Doing

            ' 开始数据同步
            If SyncStyle = SyncStyle_CopyAndInsert Then
                '全量同步
                While SourceReader.Read() AndAlso TaskSyncInfo(TaskIndex).UserStop = 0

                    '复制源的内容到目标的 Added 内容中
                    CopySourceRowToTarget(SourceReader, AddedData, FieldMap)
                    ' Copy mode never reads the target: every source row becomes an insert. The
                    ' buffer is flushed each time it reaches 10000 rows, so at most that many rows
                    ' are held before writing.
                    TaskSyncInfo(TaskIndex).SourcePassedCount = TaskSyncInfo(TaskIndex).SourcePassedCount + 1

                    If AddedData.Rows.Count >= 10000 Then
                        SubmitToTarget()
                    End If
                End While

                '提交到目标数据库
                SubmitToTarget()

            Else
                '增量同步
                '读取记录
                SkipNullKey(SourceReader, TargetReader, PrimaryFieldMapRows, TaskSyncInfo(TaskIndex))

                ' SkipNullKey places both readers on their first row with a complete key and sets
                ' the two HasData flags that DecideSyncOperation needs before its first step. Each
                ' pass handles one key from one side or a matched pair. For example, source keys
                ' 1,3 and target keys 1,2,3 take three passes: compare 1, delete 2, compare 3.
                Do
                    ' 寻找下一个操作
                    DecideSyncOperation(SourceReader, TargetReader, FieldMap, PrimaryFieldMapRows)
                    '提交中间数据
                    If (AddedData.Rows.Count + DeletedData.Rows.Count + ModifiedData.Rows.Count) >= 10000 Then
                        ' The threshold counts all three buffers together, so one flush may carry
                        ' a mix of inserts, deletes and updates.
                        SubmitToTarget()
                    End If
                    '循环调用 DecideSyncOperation ，不要理睬用户操作结果
                    If SourceHasData = False AndAlso TargetHasData = False Then Exit Do
                Loop While TaskSyncInfo(TaskIndex).UserStop = 0

                '提交到目标数据库
                SubmitToTarget()

            End If

            ' Only the readers close here. The connections stay open for the post-run statements
            ' further down and are closed afterwards.
            SourceReader.Close()
            TargetReader.Close()

            '判断是否要求停止程序
            If TaskSyncInfo(TaskIndex).UserStop Then

                '用户要求停止了
                LogOperation(TaskID, UserStopSync, "扫描" & (TaskSyncInfo(TaskIndex).SourcePassedCount + TaskSyncInfo(TaskIndex).TargetPassedCount) & "/" & (TaskSyncInfo(TaskIndex).SourceRowCount + TaskSyncInfo(TaskIndex).TargetRowCount) & ",增" & TaskSyncInfo(TaskIndex).InsertCount & ",删" & TaskSyncInfo(TaskIndex).DeleteCount & ",改" & TaskSyncInfo(TaskIndex).UpdateCount)

                ' The scanned figure is the source plus target rows passed over the two row
                ' totals. For example, 150 rows passed out of 100 source and 80 target rows shows
                ' as 150/180.
                TaskSyncInfo(TaskIndex).Status = TaskStatus_UserStop
                TaskSyncInfo(TaskIndex).StatusDesc = SyncStatusDesc(TaskStatus_UserStop) & ",扫描" & (TaskSyncInfo(TaskIndex).SourcePassedCount + TaskSyncInfo(TaskIndex).TargetPassedCount) & "/" & (TaskSyncInfo(TaskIndex).SourceRowCount + TaskSyncInfo(TaskIndex).TargetRowCount) & ",增" & TaskSyncInfo(TaskIndex).InsertCount & ",删" & TaskSyncInfo(TaskIndex).DeleteCount & ",改" & TaskSyncInfo(TaskIndex).UpdateCount
                TaskSyncInfo(TaskIndex).StopTime = Now()

                If TaskSyncInfo(TaskIndex).UserStop = 1 Then
                    RaiseEvent TaskEndEvent(TaskID)
                ElseIf TaskSyncInfo(TaskIndex).UserStop = 2 Then
                    '暂停就什么也不做，等待下一步的暂停恢复
                Else
                    '意外情况，不应该存在
                End If

            Else

                '正常注销状态：同步完成
                LogOperation(TaskID, FinishSync, "扫描" & (TaskSyncInfo(TaskIndex).SourcePassedCount + TaskSyncInfo(TaskIndex).TargetPassedCount) & "/" & (TaskSyncInfo(TaskIndex).SourceRowCount + TaskSyncInfo(TaskIndex).TargetRowCount) & ",增" & TaskSyncInfo(TaskIndex).InsertCount & ",删" & TaskSyncInfo(TaskIndex).DeleteCount & ",改" & TaskSyncInfo(TaskIndex).UpdateCount)

                TaskSyncInfo(TaskIndex).Status = TaskStatus_Done
                TaskSyncInfo(TaskIndex).StatusDesc = SyncStatusDesc(TaskStatus_Done) & ",扫描" & (TaskSyncInfo(TaskIndex).SourcePassedCount + TaskSyncInfo(TaskIndex).TargetPassedCount) & "/" & (TaskSyncInfo(TaskIndex).SourceRowCount + TaskSyncInfo(TaskIndex).TargetRowCount) & ",增" & TaskSyncInfo(TaskIndex).InsertCount & ",删" & TaskSyncInfo(TaskIndex).DeleteCount & ",改" & TaskSyncInfo(TaskIndex).UpdateCount
                TaskSyncInfo(TaskIndex).StopTime = Now()
                ' SyncRegulation 2 schedules a repeat run: the next start is StopTime plus
                ' SyncInterval in the unit that IntervalUnit_CalChar derives from IntervalUnit.
                ' Once RepeatCount has reached 10, the task is set to status 7 with no next start
                ' instead. RepeatCount is read here but not changed in this class.
                If DataObj.Rows(0).Item("SyncRegulation") = 2 Then
                    If TaskSyncInfo(TaskIndex).RepeatCount >= 10 Then
                        '连续重复同步，达到10次的，则停止时变为暂停状态
                        TaskSyncInfo(TaskIndex).Status = 7
                        '显示为暂停状态
                        TaskSyncInfo(TaskIndex).StatusDesc = SyncStatusDesc(7) & 10 & "次"
                        TaskSyncInfo(TaskIndex).NextStartTime = Date.MinValue
                    Else
                        TaskSyncInfo(TaskIndex).NextStartTime = DateAdd(IntervalUnit_CalChar(DataObj.Rows(0).Item("IntervalUnit")), DataObj.Rows(0).Item("SyncInterval"), TaskSyncInfo(TaskIndex).StopTime)
                    End If
                End If
                ' RaiseEvent runs the handlers before the post-run statements below execute.
                RaiseEvent TaskEndEvent(TaskID)

                '如果有同步后执行批处理，则执行
                If UpdateSourceSQL <> "" Then
                    ' Post-run statements run only after a normal finish, never after a stop,
                    ' pause or error. They need the connections, which are closed right after.
                    UpdateSQLCommand.Connection = SourceConnObj
                    UpdateSQLCommand.CommandText = UpdateSourceSQL
                    UpdateSQLCommand.ExecuteNonQuery()
                End If
                If UpdateTargetSQL <> "" Then
                    UpdateSQLCommand.Connection = TargetConnObj
                    UpdateSQLCommand.CommandText = UpdateTargetSQL
                    UpdateSQLCommand.ExecuteNonQuery()
                End If
            End If

            SourceConnObj.Close()
            TargetConnObj.Close()

        Catch ex As Exception
            ' Failures re-raised by the private helpers arrive here with their own Source text,
            ' such as clsTask:SubmitToTarget, so the log names the helper. The logged counts show
            ' progress up to the failure.
            LogToFile("clsTask", "Sync", Err.Description & " 源出错模块：" & Err.Source & " 任务号：" & TaskID, Err.Number)

            LogOperation(TaskID, ErrorStopSync, "扫描" & (TaskSyncInfo(TaskIndex).SourcePassedCount + TaskSyncInfo(TaskIndex).TargetPassedCount) & "/" & (TaskSyncInfo(TaskIndex).SourceRowCount + TaskSyncInfo(TaskIndex).TargetRowCount) & ",增" & TaskSyncInfo(TaskIndex).InsertCount & ",删" & TaskSyncInfo(TaskIndex).DeleteCount & ",改" & TaskSyncInfo(TaskIndex).UpdateCount)

            TaskSyncInfo(TaskIndex).Status = TaskStatus_ErrorStop
            TaskSyncInfo(TaskIndex).StatusDesc = "出错,请查看错误日志" & Format(Now(), "yyyy-MM-dd") & ".log"
            TaskSyncInfo(TaskIndex).StopTime = Now()
            RaiseEvent TaskEndEvent(TaskID)
        Finally
            ' After an error nothing else closes the readers or connections, so this block is
            ' where they are released.
            If Not (SourceReader Is Nothing) Then
                If Not SourceReader.IsClosed Then SourceReader.Close()
            End If
            If Not (TargetReader Is Nothing) Then
                If Not TargetReader.IsClosed Then TargetReader.Close()
            End If
            If Not (ConnObj Is Nothing) Then
                If ConnObj.State = ConnectionState.Open Then
                    ConnObj.Close()
                End If
            End If
            If Not (SourceConnObj Is Nothing) Then
                If SourceConnObj.State = ConnectionState.Open Then
                    SourceConnObj.Close()
                End If
            End If
            If Not (TargetConnObj Is Nothing) Then
                If TargetConnObj.State = ConnectionState.Open Then
                    TargetConnObj.Close()
                End If
            End If
        End Try

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : OnRowUpdated
    ' DateTime  : 2005-5-3 19:07
    ' Purpose   : 每插入，更新或删除一行后触发的事件
    '---------------------------------------------------------------------------------------
    Private Sub OnRowUpdated(ByVal sender As Object, ByVal args As OleDbRowUpdatedEventArgs)

        ' Adapter.Update raises this once per row it sends. The statement type follows the buffer:
        ' AddedData rows insert, DeletedData rows delete and ModifiedData rows update.
        If args.StatementType = StatementType.Insert Then
            '这个要放到前面，因为这里发生用户停止时，调用DataTable.AcceptChanges将插入数据转为正常数据
            TaskSyncInfo(TaskIndex).InsertCount = TaskSyncInfo(TaskIndex).InsertCount + 1
        ElseIf args.StatementType = StatementType.Delete Then
            TaskSyncInfo(TaskIndex).DeleteCount = TaskSyncInfo(TaskIndex).DeleteCount + 1
        ElseIf args.StatementType = StatementType.Update Then
            TaskSyncInfo(TaskIndex).UpdateCount = TaskSyncInfo(TaskIndex).UpdateCount + 1
        End If

        ' UserStop is non-zero for both stop and pause. Accepting changes clears the pending state
        ' of every row still buffered, so those rows are no longer marked as inserted, deleted or
        ' modified. The main loop then ends on the same flag.
        If TaskSyncInfo(TaskIndex).UserStop Then
            AddedData.AcceptChanges()
            DeletedData.AcceptChanges()
            ModifiedData.AcceptChanges()
        End If

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : DecideSyncOperation
    ' DateTime  : 2005-4-13 22:25
    ' Purpose   : 判断下一步应该执行什么同步操作
    ' Input     : SourceReader,TargetReader 源、目标数据阅读器，
    '           : FieldMap 所有字段映射关系
    '           : PrimaryFieldMapRows 主健字段映射关系数组
    ' Output    :更新SourceReader,TargetReader的指针
    '----------------------------------------------------------------------------------------
    Private Function DecideSyncOperation(ByVal SourceReader As OleDbDataReader, ByVal TargetReader As OleDbDataReader, ByVal FieldMap As DataTable, ByVal PrimaryFieldMapRows() As DataRow) As Long
        ' Performs one merge step on the current row pair and moves one or both readers past it.
        ' Errors are re-raised with this method named as Err.Source.
        On Error GoTo ErrHandler

        Dim primary_compare As Integer
        Dim i As Integer
        Dim isSame As Boolean
        Dim Col As Integer

        ' The return value stays 0, and Sync does not read it.
        DecideSyncOperation = 0
        '判断主健，不同则进行添加或删除
        If SourceHasData = True AndAlso TargetHasData = True Then
            ' Keys are compared column by column in key order, and the first unequal column
            ' decides, as in sorting on a compound key. For source (1,5) and target (1,7), the
            ' first columns match and 5 < 7 gives 2. With Option Strict Off, the runtime types of
            ' the reader values decide how they compare.
            primary_compare = 0
            '比较目前源表与目的表中的主键值是 相等 >，< （源与目标）
            For i = 0 To PrimaryFieldMapRows.Length - 1
                ' Equality is tested first, so the ordered tests run only for unequal values. A
                ' matching column leaves primary_compare at 0 and moves on to the next key column.
                Select Case SourceReader(i)
                    Case TargetReader(i)
                        '主健相同，do nothing
                    Case Is > TargetReader(i)
                        primary_compare = 1
                        Exit For
                    Case Is < TargetReader(i)
                        primary_compare = 2
                        Exit For
                End Select
            Next

            '判断主键是否相等，
            '若相等，更新主键在modified table中

            '若 目的中的主键值<源中的主键值 删除此操作，并执行目标下一个操作
            '若 目的中的主键值>源中的主键值 执行添加操作


            '如果主键是相同的
            If primary_compare = 0 Then
                '需要判断modified是否已经进入更新数据缓冲中，添加到 更新缓冲，
                isSame = True

                '循环检查非主健字段的值是否相同
                If SyncUpdate = Logic_Yes Then
                    ' Value columns start right after the keys, at position
                    ' PrimaryFieldMapRows.Length + i in both readers. With 2 keys and 3 value
                    ' columns, the loop checks columns 2, 3 and 4. It stops at the first
                    ' difference, since one difference is enough to queue an update.
                    For i = 0 To OtherFieldMapRows.Length - 1
                        Col = PrimaryFieldMapRows.Length + i
                        '某个非主健字段的值相同（早就已经不判断是数值/文本/日期了，因为 reader(i) 不管什么类型都是 Object 的）
                        If Not IsDBNull(SourceReader(Col)) OrElse Not IsDBNull(TargetReader(Col)) Then

                            ' Reached only when at least one side is non-null, so a single null
                            ' means the values differ. Two nulls count as equal and are skipped by
                            ' the outer test.
                            If IsDBNull(SourceReader(Col)) OrElse IsDBNull(TargetReader(Col)) Then
                                '如果一个是空另一个不是空，则不相等
                                isSame = False
                                Exit For

                            ElseIf TypeOf (SourceReader(Col)) Is Byte() Then

                                '如果是二进制比较是否一样
                                '如果比较一样/不一样，则直接进入下一次循环/跳出循环，isSame 为最终的结果
                                isSame = BytesIsTheSame(SourceReader(Col), TargetReader(Col))
                                ' Byte arrays go to BytesIsTheSame instead of <>. A match
                                ' continues with the next column, while a mismatch leaves isSame
                                ' False and ends the loop.
                                If isSame Then Continue For
                                Exit For

                            Else

                                '非二进制比较是否一样
                                If SourceReader(Col) <> TargetReader(Col) Then
                                    isSame = False
                                    Exit For
                                End If

                            End If

                        End If
                    Next
                End If
                ' Only the source row is buffered, with all mapped columns including the keys.
                If Not isSame Then
                    '执行数据update缓冲复制
                    CopySourceRowToTarget(SourceReader, ModifiedData, FieldMap)
                End If

                '到下一组值，并分别设定TargetReader,SourceReader是否有数据可读
                NextSourcePrimary(PrimaryFieldMapRows, SourceReader, TaskSyncInfo(TaskIndex))
                ' On a match both sides advance. Each Next method also passes over further rows
                ' carrying the same key, so a duplicated key on either side is handled once.
                NextTargetPrimary(PrimaryFieldMapRows, TargetReader, TaskSyncInfo(TaskIndex))
                Exit Function
            ElseIf primary_compare = 1 Then

                '目标中的主健值 < 源中的主健值，
                '1、执行一次目标的delete操作，
                '2、执行目标下一步操作
                If SyncDelete = Logic_Yes Then
                    '执行目标删除操作，在目标缓冲中添加一条删除数据
                    CopyTargetRowToTarget(TargetReader, DeletedData, PrimaryFieldMapRows)
                End If
                ' A greater source key means this target key has no source row. It is queued for
                ' deletion when enabled, and only the target advances, so the current source row
                ' is compared again next time.
                NextTargetPrimary(PrimaryFieldMapRows, TargetReader, TaskSyncInfo(TaskIndex))
                Exit Function

            ElseIf primary_compare = 2 Then
                '目标中的主键值 > 源中的主键值
                '1、在目标数据源中添加一条添加数据
                '2、得到源下一条记录的主键值
                If SyncInsert = Logic_Yes Then
                    '执行目标添加数据操作
                    CopySourceRowToTarget(SourceReader, AddedData, FieldMap)
                End If
                ' A smaller source key means the target lacks that row. It is queued for insertion
                ' when enabled, and only the source advances.
                NextSourcePrimary(PrimaryFieldMapRows, SourceReader, TaskSyncInfo(TaskIndex))
            End If
        Else
            '当 TargetHasData = true or SourceHasData = true时才可以，

            '如果源还有数据
            If TargetHasData = False Then
                '增加目标一个插入缓冲
                If SyncInsert = Logic_Yes Then
                    ' Once the target is exhausted, every remaining source row is an insert
                    ' candidate. Once the source is exhausted, every remaining target row is a
                    ' delete candidate.
                    CopySourceRowToTarget(SourceReader, AddedData, FieldMap)
                End If
                '得到SourceReader,TargetReader,下一个源主键值
                NextSourcePrimary(PrimaryFieldMapRows, SourceReader, TaskSyncInfo(TaskIndex))
            ElseIf SourceHasData = False Then
                '增加目标一个删除缓冲
                If SyncDelete = Logic_Yes Then
                    CopyTargetRowToTarget(TargetReader, DeletedData, PrimaryFieldMapRows)
                End If
                '得到TargetReader,下一个目标主键值
                NextTargetPrimary(PrimaryFieldMapRows, TargetReader, TaskSyncInfo(TaskIndex))
            End If
        End If

        Exit Function
ErrHandler:
        ' Err.Raise keeps the original number and description but replaces Source, so the caller's
        ' log shows which helper failed.
        Err.Raise(Err.Number, "clsTask:DecideSyncOperation", Err.Description)

    End Function

    '------------------------------------------------------------------------------------
    ' Procedure : NextSourcePrimary
    ' DateTime  : 2005-4-15 10:19
    ' Purpose   : 将源的数据指针指向下一个与先前主健不同的值
    ' Input     : PrimaryFieldMapRows() As DataRow 主健字段数组行（0开始）
    ' Output    : 更新 SourceHasData
    '----------------------------------------------------------------------------------------
    Private Sub NextSourcePrimary(ByVal PrimaryFieldMapRows() As DataRow, ByVal DataReader As OleDbDataReader, ByRef TaskSyncInfo As TaskRunInfoStructure)

        Dim i As Integer
        ' prv holds the key of the row being left and nxt the key of the row just read, each sized
        ' to the number of key columns.
        Dim prv(PrimaryFieldMapRows.Length - 1) As Object
        Dim nxt(PrimaryFieldMapRows.Length - 1) As Object

        On Error GoTo ErrHandler

        '设置first = true
        '如果 DataReader 的下一条指针已经指向0 就返回
        Dim First As Boolean = True

        ' An exhausted reader returns at once, so further calls after the end do nothing.
        If SourceHasData = False Then
            Exit Sub
        End If

        ' Reads forward until the key changes or the reader ends, counting every row read.
        ' Starting on the first of keys 1,1,2, it reads two rows, adds 2 to SourcePassedCount and
        ' stops on key 2. prv is refreshed on each pass, so consecutive rows are compared.
        Do
            '获取前一行的主键的所有字段
            For i = 0 To PrimaryFieldMapRows.Length - 1
                prv(i) = DataReader.GetValue(i)
            Next

            '设置下一行，并同时判断是否还有数据
            SourceHasData = DataReader.Read()
            '如果读取了数据
            '     并且记录当前号
            '     获取当前行的所有主健
            '          对比刚读取的主键和上一笔主键是否相等，如果 不等:设置first = false
            If SourceHasData = True Then
                TaskSyncInfo.SourcePassedCount = TaskSyncInfo.SourcePassedCount + 1
                For i = 0 To PrimaryFieldMapRows.Length - 1
                    nxt(i) = DataReader.GetValue(i)
                Next
                For i = 0 To PrimaryFieldMapRows.Length - 1
                    ' Any differing key column ends the skip. Rows with an identical full key are
                    ' passed over without being compared or copied.
                    If prv(i) <> nxt(i) Then
                        First = False
                        Exit For
                    End If
                Next
            End If
        Loop While SourceHasData And First

        Exit Sub
ErrHandler:
        Err.Raise(Err.Number, "clsTask:NextSourcePrimary", Err.Description)
    End Sub

    '----------------------------------------------------------------------------------------
    ' Procedure : NextTargetPrimary
    ' DateTime  : 2005-4-14 07:36
    ' Purpose   : 将目标的数据指针指向下一个与先前主健不同的值
    ' Input     : PrimaryFieldMapRows() As DataRow 主健字段数组行（0开始）
    ' Output    : 更新 TargetHasData
    '----------------------------------------------------------------------------------------
    Private Sub NextTargetPrimary(ByVal PrimaryFieldMapRows() As DataRow, ByVal DataReader As OleDbDataReader, ByRef TaskSyncInfo As TaskRunInfoStructure)

        Dim i As Integer
        Dim prv(PrimaryFieldMapRows.Length - 1) As Object
        Dim nxt(PrimaryFieldMapRows.Length - 1) As Object

        On Error GoTo ErrHandler

        '设置first = true
        '如果 DataReader 的下一条指针已经指向0 就返回
        Dim First As Boolean = True

        ' Mirror of NextSourcePrimary for the target side, updating TargetHasData and
        ' TargetPassedCount instead.
        If TargetHasData = False Then
            Exit Sub
        End If

        Do
            '获取前一行的主键的所有字段
            For i = 0 To PrimaryFieldMapRows.Length - 1
                prv(i) = DataReader.GetValue(i)
            Next

            '设置下一行，同时判断是否还有数据
            TargetHasData = DataReader.Read()
            '如果读取了数据
            '     并且记录当前号
            '     获取当前行的所有主健
            '          对比刚读取的主键和上一笔主键是否相等，如果 不等:设置first = false
            If TargetHasData = True Then
                TaskSyncInfo.TargetPassedCount = TaskSyncInfo.TargetPassedCount + 1
                For i = 0 To PrimaryFieldMapRows.Length - 1
                    nxt(i) = DataReader.GetValue(i)
                Next
                For i = 0 To PrimaryFieldMapRows.Length - 1
                    If prv(i) <> nxt(i) Then
                        First = False
                        Exit For
                    End If
                Next
            End If
        Loop While TargetHasData And First

        Exit Sub
ErrHandler:
        Err.Raise(Err.Number, "clsTask:NextTargetPrimary", Err.Description)
    End Sub

    '----------------------------------------------------------------------------------------
    ' Procedure : CopySourceRowToTarget
    ' DateTime  : 2005-4-14 07:59
    ' Purpose   : 执行源数据复制到目标数据
    ' Input     : SourceReader 源数据源
    '               目标数据集
    '               fieldmap中所有字段的映射信息，包括源字段名 ，目标字段名
    '----------------------------------------------------------------------------------------
    Private Sub CopySourceRowToTarget(ByVal SourceReader As OleDbDataReader, ByVal TargetTable As DataTable, ByVal FieldMap As DataTable)

        Dim newRow As DataRow
        Dim ifield As Integer

        On Error GoTo ErrHandler

        ' Columns are copied by position, one per FieldMap row, so the reader's select list and
        ' the buffer's columns must share FieldMap order. Column names come from the target,
        ' values from the source.
        newRow = TargetTable.NewRow

        For ifield = 1 To FieldMap.Rows.Count
            newRow(ifield - 1) = SourceReader(ifield - 1)
        Next

        TargetTable.Rows.Add(newRow)
        Exit Sub
ErrHandler:
        Err.Raise(Err.Number, "clsTask:CopySourceRowToTarget", Err.Description)
    End Sub

    '----------------------------------------------------------------------------------------
    ' Procedure : CopyTargetRowToTarget
    ' DateTime  : 2005-4-14 07:59
    ' Purpose   : 执行目标数据复制到目标数据
    ' Input     : TargetReader 目标的数据源的阅读器
    '               目标数据集
    '               PrimaryFieldMapRows 主健字段映射信息行
    '----------------------------------------------------------------------------------------
    Private Sub CopyTargetRowToTarget(ByVal TargetReader As OleDbDataReader, ByVal TargetTable As DataTable, ByVal PrimaryFieldMapRows() As DataRow)

        Dim newRow As DataRow
        Dim ifield As Integer

        On Error GoTo ErrHandler

        ' Only the key columns are filled and the rest keep their defaults. The delete command was
        ' built from the key list alone.
        newRow = TargetTable.NewRow

        '源主健和目标主健的列数是相同的，使用一个主健列表
        For ifield = 0 To PrimaryFieldMapRows.Length - 1
            ' Key columns sit first in both the target reader and the buffer table, so the same
            ' position matches on both sides.
            newRow(ifield) = TargetReader(ifield)
        Next

        TargetTable.Rows.Add(newRow)
        Exit Sub
ErrHandler:
        Err.Raise(Err.Number, "clsTask:CopyTargetRowToTarget", Err.Description)
    End Sub

    '----------------------------------------------------------------------------------------
    ' Procedure : SubmitToTarget
    ' DateTime  : 2005-4-15 10:23
    ' Purpose   : 提交更新数据到目标数据源
    '----------------------------------------------------------------------------------------
    Private Sub SubmitToTarget()
        On Error GoTo ErrHandler

        ' A fresh adapter per flush carries the three shared commands. The buffers are written in
        ' the order inserts, deletes, updates, and are then emptied.
        Using Adapter As New OleDbDataAdapter

            '为添加，更新和删除设定操作命令
            Adapter.InsertCommand = InsertCommand
            Adapter.DeleteCommand = DeleteCommand
            Adapter.UpdateCommand = UpdateCommand

            '将删除和修改数据集的行先接受更改，再分别标记为删除和修改状态，
            '然后依次提交插入、删除和修改的数据到目标数据源

            DeletedData.AcceptChanges()
            Dim i As Integer
            ' AcceptChanges turns the buffered Added rows into Unchanged ones, and Delete then
            ' marks each for deletion, so the adapter sends a delete instead of an insert. Deleted
            ' rows stay in Rows until accepted, so indexing by i still reaches every row.
            For i = 0 To DeletedData.Rows.Count - 1
                DeletedData.Rows(i).Delete()
            Next i

            ' SetModified is accepted only on Unchanged rows, which is why AcceptChanges must come
            ' first; the adapter then sends an update for each row.
            ModifiedData.AcceptChanges()
            For i = 0 To ModifiedData.Rows.Count - 1
                ModifiedData.Rows(i).SetModified()
            Next i


            ' The handler is attached only around these three Update calls, so the counters move
            ' only while rows are being written.
            AddHandler Adapter.RowUpdated, AddressOf Me.OnRowUpdated

            Adapter.Update(AddedData)
            Adapter.Update(DeletedData)
            Adapter.Update(ModifiedData)

            RemoveHandler Adapter.RowUpdated, AddressOf Me.OnRowUpdated

            ' Clear is reached only if all three Update calls succeed. On an error the rows remain
            ' buffered and the error is re-raised to Sync.
            AddedData.Clear()
            DeletedData.Clear()
            ModifiedData.Clear()

        End Using

        Exit Sub
ErrHandler:
        Err.Raise(Err.Number, "clsTask:SubmitToTarget", Err.Description)
    End Sub


    '----------------------------------------------------------------------------------------
    ' Procedure : SkipNullKey
    ' DateTime  : 2005-5-20 19:23
    ' Purpose   : 如果主键字段是空，跳过记录读取后边非空的记录
    '----------------------------------------------------------------------------------------

    Private Sub SkipNullKey(ByVal SourceReader As OleDbDataReader, ByVal TargetReader As OleDbDataReader, ByVal PrimaryFieldMapRows() As DataRow, ByRef TaskSyncInfo As TaskRunInfoStructure)
        On Error GoTo ErrHandler

        ' Moves each reader to its first row whose key columns are all non-null and records in the
        ' HasData flags whether such a row exists. Only leading rows are checked here. Every
        ' successful read is counted in the passed counts.
        SourceHasData = SourceReader.Read
        If SourceHasData Then
            '检查第一行记录是否有主健是 NULL
            Dim i As Integer
            Dim hasnull As Boolean

            TaskSyncInfo.SourcePassedCount = TaskSyncInfo.SourcePassedCount + 1

            ' Each pass tests the current row. On the first null key column it reads the next row
            ' and starts over. For keys (null),(null),(4), SourcePassedCount ends at 3 and the
            ' reader rests on 4.
            Do
                hasnull = False
                For i = 0 To PrimaryFieldMapRows.Length - 1
                    If IsDBNull(SourceReader.GetValue(i)) Then

                        hasnull = True
                        '更取下一笔记录，并设置hasmore的状态
                        SourceHasData = SourceReader.Read()
                        ' When the reader runs out, the loop ends with SourceHasData False, and
                        ' the failed read is not counted.
                        If SourceHasData = False Then Exit For
                        TaskSyncInfo.SourcePassedCount = TaskSyncInfo.SourcePassedCount + 1
                        Exit For
                    End If
                Next i
            Loop While hasnull And SourceHasData
        End If

        ' The target is skipped the same way. Leaving TargetHasData False makes the merge treat
        ' every remaining source row as an insert candidate.
        TargetHasData = TargetReader.Read
        If TargetHasData = False Then Exit Sub

        TaskSyncInfo.TargetPassedCount = TaskSyncInfo.TargetPassedCount + 1

        '检查第一行，是否有主健是 NULL
        Dim ii As Integer
        Dim isnull As Boolean
        Do
            isnull = False
            For ii = 0 To PrimaryFieldMapRows.Length - 1
                If IsDBNull(TargetReader.GetValue(ii)) Then
                    isnull = True
                    '更取下一笔记录，并设置hasmore的状态
                    TargetHasData = TargetReader.Read()
                    If TargetHasData = False Then Exit For
                    TaskSyncInfo.TargetPassedCount = TaskSyncInfo.TargetPassedCount + 1
                    Exit For
                End If
            Next ii
        Loop While isnull And TargetHasData


        Exit Sub
ErrHandler:
        Err.Raise(Err.Number, "clsTask:SkipNullKey", Err.Description)
    End Sub

    '***********************************************************************************
    '-----对比任务
    ''' <summary>
    ''' 扫描任务，对比出增量
    ''' </summary>
    Public Sub Compare()

        Dim i As Long
        Dim ConnObj As New OleDbConnection
        Dim DataObj As New DataTable
        Dim SqlStr As String
        Dim SourceTable As String
        Dim TargetTable As String
        Dim SourceSQL As String
        Dim TargetSQL As String
        Dim UpdateSourceSQL As String
        Dim UpdateTargetSQL As String
        Dim SourcePrimaryKeyFields As String
        Dim TargetPrimaryKeyFields As String
        Dim SourceFields As String
        Dim TargetFields As String
        Dim SourceConnObj As New OleDbConnection
        Dim TargetConnObj As New OleDbConnection
        Dim DataRow As DataRow

        Try

            SourceTable = ""
            TargetTable = ""
            SourceSQL = ""
            TargetSQL = ""
            UpdateSourceSQL = ""
            UpdateTargetSQL = ""
            SourcePrimaryKeyFields = ""
            TargetPrimaryKeyFields = ""
            SourceFields = ""
            TargetFields = ""

            ' Reads the same settings as Sync but never writes to the target. Differences go into
            ' UpdatedDataInCompare and OriginalDataInCompare, and progress goes into
            ' TaskCompareInfo instead of TaskSyncInfo.
            SyncStyle = SyncStyle_CopyAndInsert
            SyncInsert = Logic_No
            SyncDelete = Logic_No
            SyncUpdate = Logic_No

            ' Here InsertCount, DeleteCount and UpdateCount count differences found, not rows
            ' written.
            TaskCompareInfo.SourcePassedCount = 0
            TaskCompareInfo.TargetPassedCount = 0
            TaskCompareInfo.InsertCount = 0
            TaskCompareInfo.DeleteCount = 0
            TaskCompareInfo.UpdateCount = 0

            '获得数据库连接对象
            ConnObj = OpenConn(DBSyncConnStr)
            If Not (ConnObj Is Nothing) Then

                '获得任务连接信息
                SqlStr = "SELECT * FROM [TaskList] Where TaskID=" & TaskID
                DataObj = GetDataTable(SqlStr, ConnObj)
                SourceTable = DataObj.Rows(0).Item("SourceTable")
                TargetTable = DataObj.Rows(0).Item("TargetTable")
                If Not IsDBNull(DataObj.Rows(0).Item("SQLForSourceRange")) Then
                    SourceSQL = DataObj.Rows(0).Item("SQLForSourceRange")
                End If
                If Not IsDBNull(DataObj.Rows(0).Item("SQLForTargetRange")) Then
                    TargetSQL = DataObj.Rows(0).Item("SQLForTargetRange")
                End If
                If Not IsDBNull(DataObj.Rows(0).Item("SQLForUpdateSource")) Then
                    UpdateSourceSQL = DataObj.Rows(0).Item("SQLForUpdateSource")
                End If
                If Not IsDBNull(DataObj.Rows(0).Item("SQLForUpdateTarget")) Then
                    UpdateTargetSQL = DataObj.Rows(0).Item("SQLForUpdateTarget")
                End If
                SyncStyle = DataObj.Rows(0).Item("SyncStyle")
                If Not IsDBNull(DataObj.Rows(0).Item("SyncInsert")) Then
                    SyncInsert = DataObj.Rows(0).Item("SyncInsert")
                End If
                If Not IsDBNull(DataObj.Rows(0).Item("SyncDelete")) Then
                    SyncDelete = DataObj.Rows(0).Item("SyncDelete")
                End If
                If Not IsDBNull(DataObj.Rows(0).Item("SyncUpdate")) Then
                    SyncUpdate = DataObj.Rows(0).Item("SyncUpdate")
                End If

                '查找字段映射信息
                SqlStr = "SELECT * FROM [FieldMap] where TaskID=" & TaskID & " order by PrimaryKey desc,ID asc"
                FieldMap = GetDataTable(SqlStr, ConnObj)
                PrimaryFieldMapRows = FieldMap.Select("PrimaryKey=1")
                OtherFieldMapRows = FieldMap.Select("PrimaryKey is null OR PrimaryKey=0")
                If Not (FieldMap Is Nothing) Then
                    If FieldMap.Rows.Count > 0 Then

                        '取出所有的字段名，组成源和目标的字段列表
                        For Each DataRow In FieldMap.Rows
                            '源字段列表
                            If SourceFields = "" Then
                                SourceFields = DataRow.Item("SourceFieldName")
                            Else
                                SourceFields = SourceFields & "," & DataRow.Item("SourceFieldName")
                            End If
                            '目标字段列表
                            If TargetFields = "" Then
                                TargetFields = DataRow.Item("TargetFieldName")
                            Else
                                TargetFields = TargetFields & "," & DataRow.Item("TargetFieldName")
                            End If
                        Next

                        '取出主健的字段名，组成源和目标的主健字段列表
                        If PrimaryFieldMapRows.Length > 0 Then
                            For i = 0 To PrimaryFieldMapRows.Length - 1
                                '所有主健字段上，根据主健字段顺序循环
                                If SourcePrimaryKeyFields = "" Then
                                    SourcePrimaryKeyFields = PrimaryFieldMapRows(i).Item("SourceFieldName")
                                Else
                                    SourcePrimaryKeyFields = SourcePrimaryKeyFields & "," & PrimaryFieldMapRows(i).Item("SourceFieldName")
                                End If
                                If TargetPrimaryKeyFields = "" Then
                                    TargetPrimaryKeyFields = PrimaryFieldMapRows(i).Item("TargetFieldName")
                                Else
                                    TargetPrimaryKeyFields = TargetPrimaryKeyFields & "," & PrimaryFieldMapRows(i).Item("TargetFieldName")
                                End If
                            Next i
                        End If

                    End If
                End If

                ConnObj.Close()

            End If

            '记录同步状态为“同步中”
            TaskCompareInfo.Status = TaskStatus_Reading
            TaskCompareInfo.StatusDesc = SyncStatusDesc(TaskStatus_Reading)
            TaskCompareInfo.StartTime = Now()
            TaskCompareInfo.StopTime = Date.MinValue
            TaskCompareInfo.NextStartTime = Date.MinValue
            LogOperation(TaskID, StartCompare, "")

            '从源数据库获取数据，准备扫描
            SourceConnObj = OpenConn(DataObj.Rows(0).Item("SourceDBConnStr"))
            ' Compare always selects every mapped column, even when only deletes are enabled,
            ' because its result table holds whole rows.
            If Not (SourceSQL = "") Then
                SqlStr = "SELECT " & SourceFields & " FROM (" & SourceSQL & ") a"
            Else
                SqlStr = "SELECT " & SourceFields & " FROM [" & SourceTable & "]"
            End If
            '统计总笔数
            TaskCompareInfo.SourceRowCount = GetDataScalar("select count(*) from (" & SqlStr & ") b ", SourceConnObj)
            If SourcePrimaryKeyFields <> "" Then
                SqlStr = SqlStr & " Order by " & SourcePrimaryKeyFields
            End If
            SourceReader = GetDataReader(SqlStr, SourceConnObj)

            '创建目标连接对象，初始化目标数据集
            TargetConnObj = OpenConn(DataObj.Rows(0).Item("TargetDBConnStr"))

            ' Copy mode compares nothing, so the target query returns no rows and TargetRowCount
            ' is 0.
            If SyncStyle = SyncStyle_CopyAndInsert Then
                '全量同步
                SqlStr = "SELECT " & TargetFields & " FROM [" & TargetTable & "] where 1<0"
            Else
                '增量同步
                If Not (TargetSQL = "") Then
                    SqlStr = "SELECT " & TargetFields & " FROM (" & TargetSQL & ") a"
                Else
                    SqlStr = "SELECT " & TargetFields & " FROM [" & TargetTable & "]"
                End If
            End If
            '统计总笔数
            TaskCompareInfo.TargetRowCount = GetDataScalar("select count(*) from (" & SqlStr & ") b ", TargetConnObj)
            If TargetPrimaryKeyFields <> "" Then
                SqlStr = SqlStr & " Order by " & TargetPrimaryKeyFields
            End If
            TargetReader = GetDataReader(SqlStr, TargetConnObj)

            ' Three leading columns precede the target columns: a pointer to the original row for
            ' updates, a running number and an operation label. CopyReaderToUpdatedTable writes
            ' the data from position 3 on.
            SqlStr = "SELECT 0 as 修改增量原数据指针,0 as 增量序号,'' as 增量类别," & TargetFields & " FROM [" & TargetTable & "] where 1<0"
            UpdatedDataInCompare = GetDataTable(SqlStr, TargetConnObj)
            SqlStr = "SELECT " & TargetFields & " FROM [" & TargetTable & "] where 1<0"
            ' Gets one row per recorded update, holding the target's values before the change.
            OriginalDataInCompare = GetDataTable(SqlStr, TargetConnObj)

            TaskCompareInfo.Status = TaskStatus_Doing

            ' 开始对比
            If SyncStyle = SyncStyle_CopyAndInsert Then
                '全量同步，不判断增量
                While SourceReader.Read() AndAlso TaskCompareInfo.UserStop = 0

                    ' In copy mode every source row counts as an insert. Rows are stored only
                    ' while the table is below CompareScalar_Max, but counting continues.
                    TaskCompareInfo.SourcePassedCount = TaskCompareInfo.SourcePassedCount + 1
                    TaskCompareInfo.InsertCount = TaskCompareInfo.InsertCount + 1
                    '复制源的内容到目标的 Updated 内容中
                    If UpdatedDataInCompare.Rows.Count < CompareScalar_Max Then
                        CopyReaderToUpdatedTable(SourceReader, UpdatedDataInCompare, SyncOperation_Insert)
                    End If

                End While
            Else
                '增量同步
                '读取记录
                SkipNullKey(SourceReader, TargetReader, PrimaryFieldMapRows, TaskCompareInfo)

                ' Same merge loop as in Sync, without buffering or flushing.
                Do
                    ' 寻找下一个操作
                    DecideCompareOperation(SourceReader, TargetReader, FieldMap, PrimaryFieldMapRows)
                    '循环调用 DecideCompareOperation
                    If SourceHasData = False AndAlso TargetHasData = False Then Exit Do
                Loop While TaskCompareInfo.UserStop = 0

            End If

            SourceReader.Close()
            TargetReader.Close()

            '判断是否要求停止程序
            If TaskCompareInfo.UserStop Then

                '用户要求停止了
                LogOperation(TaskID, UserStopCompare, "扫描" & (TaskCompareInfo.SourcePassedCount + TaskCompareInfo.TargetPassedCount) & "/" & (TaskCompareInfo.SourceRowCount + TaskCompareInfo.TargetRowCount) & ",找到增量：增" & TaskCompareInfo.InsertCount & ",删" & TaskCompareInfo.DeleteCount & ",改" & TaskCompareInfo.UpdateCount)

                TaskCompareInfo.Status = TaskStatus_UserStop
                TaskCompareInfo.StatusDesc = SyncStatusDesc(TaskStatus_UserStop) & ",扫描" & (TaskCompareInfo.SourcePassedCount + TaskCompareInfo.TargetPassedCount) & "/" & (TaskCompareInfo.SourceRowCount + TaskCompareInfo.TargetRowCount) & ",找到增量：增" & TaskCompareInfo.InsertCount & ",删" & TaskCompareInfo.DeleteCount & ",改" & TaskCompareInfo.UpdateCount
                ' The note is added when more differences were counted than were stored, because
                ' storing stops at CompareScalar_Max rows.
                If TaskCompareInfo.InsertCount + TaskCompareInfo.DeleteCount + TaskCompareInfo.UpdateCount > CompareScalar_Max Then
                    TaskCompareInfo.StatusDesc = TaskCompareInfo.StatusDesc & "(基于性能原因，最多显示10万条增量数据)"
                End If
                TaskCompareInfo.StopTime = Now()

                If TaskCompareInfo.UserStop = 1 Then
                    RaiseEvent TaskEndEvent(TaskID)
                ElseIf TaskCompareInfo.UserStop = 2 Then
                    '暂停就什么也不做，等待下一步的暂停恢复
                Else
                    '意外情况，不应该存在
                End If

            Else

                '正常注销状态：对比完成
                LogOperation(TaskID, FinishCompare, "扫描" & (TaskCompareInfo.SourcePassedCount + TaskCompareInfo.TargetPassedCount) & "/" & (TaskCompareInfo.SourceRowCount + TaskCompareInfo.TargetRowCount) & ",找到增量：增" & TaskCompareInfo.InsertCount & ",删" & TaskCompareInfo.DeleteCount & ",改" & TaskCompareInfo.UpdateCount)

                TaskCompareInfo.Status = TaskStatus_Done
                TaskCompareInfo.StatusDesc = SyncStatusDesc(TaskStatus_Done) & ",扫描" & (TaskCompareInfo.SourcePassedCount + TaskCompareInfo.TargetPassedCount) & "/" & (TaskCompareInfo.SourceRowCount + TaskCompareInfo.TargetRowCount) & ",找到增量：增" & TaskCompareInfo.InsertCount & ",删" & TaskCompareInfo.DeleteCount & ",改" & TaskCompareInfo.UpdateCount
                If TaskCompareInfo.InsertCount + TaskCompareInfo.DeleteCount + TaskCompareInfo.UpdateCount > CompareScalar_Max Then
                    TaskCompareInfo.StatusDesc = TaskCompareInfo.StatusDesc & "(基于性能原因，最多显示10万条增量数据)"
                End If
                TaskCompareInfo.StopTime = Now()

                RaiseEvent TaskEndEvent(TaskID)
            End If

            SourceConnObj.Close()
            TargetConnObj.Close()

        Catch ex As Exception
            ' UpdatedDataInCompare keeps whatever differences were found before the failure.
            LogToFile("clsTask", "Compare", Err.Description & " 源出错模块：" & Err.Source & " 任务号：" & TaskID, Err.Number)

            LogOperation(TaskID, ErrorStopCompare, "扫描" & (TaskCompareInfo.SourcePassedCount + TaskCompareInfo.TargetPassedCount) & "/" & (TaskCompareInfo.SourceRowCount + TaskCompareInfo.TargetRowCount) & ",找到增量：增" & TaskCompareInfo.InsertCount & ",删" & TaskCompareInfo.DeleteCount & ",改" & TaskCompareInfo.UpdateCount)

            TaskCompareInfo.Status = TaskStatus_ErrorStop
            TaskCompareInfo.StatusDesc = "出错,请查看错误日志" & Format(Now(), "yyyy-MM-dd") & ".log"
            TaskCompareInfo.StopTime = Now()
            RaiseEvent TaskEndEvent(TaskID)
        Finally
            If Not (SourceReader Is Nothing) Then
                If Not SourceReader.IsClosed Then SourceReader.Close()
            End If
            If Not (TargetReader Is Nothing) Then
                If Not TargetReader.IsClosed Then TargetReader.Close()
            End If
            If Not (ConnObj Is Nothing) Then
                If ConnObj.State = ConnectionState.Open Then
                    ConnObj.Close()
                End If
            End If
            If Not (SourceConnObj Is Nothing) Then
                If SourceConnObj.State = ConnectionState.Open Then
                    SourceConnObj.Close()
                End If
            End If
            If Not (TargetConnObj Is Nothing) Then
                If TargetConnObj.State = ConnectionState.Open Then
                    TargetConnObj.Close()
                End If
            End If
        End Try

    End Sub


    ''' <summary>
    ''' 判断下一步应该执行什么比较操作，并调用增量插入操作将差异插入增量表
    '''     注意：FieldMap 和 PrimaryFieldMapRows 只有“目标”部分的字段，不含“源”部分的字段
    ''' </summary>
    ''' <param name="SourceReader">源数据阅读器</param>
    ''' <param name="TargetReader">目标数据阅读器</param>
    ''' <param name="FieldMap">字段映射表</param>
    ''' <param name="PrimaryFieldMapRows">主健字段映射信息行</param>
    ''' <returns>Long类型，没有用到</returns>
    Private Function DecideCompareOperation(ByVal SourceReader As OleDbDataReader, ByVal TargetReader As OleDbDataReader, ByVal FieldMap As DataTable, ByVal PrimaryFieldMapRows() As DataRow) As Long
        ' Same merge step as DecideSyncOperation. Each difference is counted in TaskCompareInfo
        ' and, while UpdatedDataInCompare holds fewer than CompareScalar_Max rows, copied into it
        ' with its label.
        On Error GoTo ErrHandler

        Dim primary_compare As Integer
        Dim i As Integer
        Dim isSame As Boolean
        Dim Col As Integer

        DecideCompareOperation = 0
        '判断主健，不同则进行添加或删除
        If SourceHasData = True AndAlso TargetHasData = True Then
            primary_compare = 0
            '比较目前源表与目的表中的主键值是 相等 >，< （源与目标）
            For i = 0 To PrimaryFieldMapRows.Length - 1
                Select Case SourceReader(i)
                    Case TargetReader(i)
                        '主健相同，do nothing
                    Case Is > TargetReader(i)
                        primary_compare = 1
                        Exit For
                    Case Is < TargetReader(i)
                        primary_compare = 2
                        Exit For
                End Select
            Next

            '判断主键是否相等，
            '若相等，更新主键在modified table中

            '若 目的中的主键值<源中的主键值 删除此操作，并执行目标下一个操作
            '若 目的中的主键值>源中的主键值 执行添加操作

            '如果主键是相同的
            If primary_compare = 0 Then
                '需要判断modified是否已经进入更新数据缓冲中，添加到 更新缓冲，
                isSame = True

                '循环检查非主健字段的值是否相同
                If SyncUpdate = Logic_Yes Then
                    For i = 0 To OtherFieldMapRows.Length - 1
                        ' Column layout as in DecideSyncOperation: keys first, value columns after
                        ' them.
                        Col = PrimaryFieldMapRows.Length + i
                        '某个非主健字段的值相同（早就已经不判断是数值/文本/日期了，因为 reader(i) 不管什么类型都是 Object 的）
                        If Not IsDBNull(SourceReader(Col)) OrElse Not IsDBNull(TargetReader(Col)) Then

                            If IsDBNull(SourceReader(Col)) OrElse IsDBNull(TargetReader(Col)) Then
                                '如果一个是空另一个不是空，则不相等
                                isSame = False
                                Exit For

                            ElseIf TypeOf (SourceReader(Col)) Is Byte() Then

                                '如果是二进制比较是否一样
                                '如果比较一样/不一样，则直接进入下一次循环/跳出循环，isSame 为最终的结果
                                isSame = BytesIsTheSame(SourceReader(Col), TargetReader(Col))
                                If isSame Then Continue For
                                Exit For

                            Else

                                '非二进制比较是否一样
                                If SourceReader(Col) <> TargetReader(Col) Then
                                    isSame = False
                                    Exit For
                                End If

                            End If

                        End If
                    Next
                End If
                ' For a changed row, the target's current values go to OriginalDataInCompare
                ' first, so the new update row can point at that original by its position.
                If Not isSame Then
                    '执行数据update缓冲复制
                    TaskCompareInfo.UpdateCount = TaskCompareInfo.UpdateCount + 1
                    ' Both tables grow together under the same check, so OriginalDataInCompare
                    ' never holds more rows than the updated table.
                    If UpdatedDataInCompare.Rows.Count < CompareScalar_Max Then
                        CopyReaderToDataTable(TargetReader, OriginalDataInCompare)
                        '复制不相同的源数据行到 UpdatedDataInCompare
                        CopyReaderToUpdatedTable(SourceReader, UpdatedDataInCompare, SyncOperation_Update)
                    End If

                End If

                '到下一组值，并分别设定TargetReader,SourceReader是否有数据可读
                NextSourcePrimary(PrimaryFieldMapRows, SourceReader, TaskCompareInfo)
                NextTargetPrimary(PrimaryFieldMapRows, TargetReader, TaskCompareInfo)
                Exit Function
            ElseIf primary_compare = 1 Then

                '目标中的主健值 < 源中的主健值，
                '1、执行一次目标的delete操作，
                '2、执行目标下一步操作
                If SyncDelete = Logic_Yes Then
                    '执行目标删除操作，在目标缓冲中添加一条删除数据
                    TaskCompareInfo.DeleteCount = TaskCompareInfo.DeleteCount + 1
                    If UpdatedDataInCompare.Rows.Count < CompareScalar_Max Then
                        ' A delete row shows the target's values, since the source has no row for
                        ' that key.
                        CopyReaderToUpdatedTable(TargetReader, UpdatedDataInCompare, SyncOperation_Delete)
                    End If
                End If
                NextTargetPrimary(PrimaryFieldMapRows, TargetReader, TaskCompareInfo)
                Exit Function

            ElseIf primary_compare = 2 Then
                '目标中的主键值 > 源中的主键值
                '1、在目标数据源中添加一条添加数据
                '2、得到源下一条记录的主键值
                If SyncInsert = Logic_Yes Then
                    '执行目标添加数据操作
                    TaskCompareInfo.InsertCount = TaskCompareInfo.InsertCount + 1
                    If UpdatedDataInCompare.Rows.Count < CompareScalar_Max Then
                        CopyReaderToUpdatedTable(SourceReader, UpdatedDataInCompare, SyncOperation_Insert)
                    End If
                End If
                NextSourcePrimary(PrimaryFieldMapRows, SourceReader, TaskCompareInfo)
            End If
        Else
            '当 TargetHasData = true or SourceHasData = true时才可以，

            '如果源还有数据
            If TargetHasData = False Then
                '增加目标一个插入缓冲
                If SyncInsert = Logic_Yes Then
                    TaskCompareInfo.InsertCount = TaskCompareInfo.InsertCount + 1
                    If UpdatedDataInCompare.Rows.Count < CompareScalar_Max Then
                        CopyReaderToUpdatedTable(SourceReader, UpdatedDataInCompare, SyncOperation_Insert)
                    End If
                End If
                '得到SourceReader,TargetReader,下一个源主键值
                NextSourcePrimary(PrimaryFieldMapRows, SourceReader, TaskCompareInfo)
            ElseIf SourceHasData = False Then
                '增加目标一个删除缓冲
                If SyncDelete = Logic_Yes Then
                    TaskCompareInfo.DeleteCount = TaskCompareInfo.DeleteCount + 1
                    If UpdatedDataInCompare.Rows.Count < CompareScalar_Max Then
                        CopyReaderToUpdatedTable(TargetReader, UpdatedDataInCompare, SyncOperation_Delete)
                    End If
                End If
                '得到TargetReader,下一个目标主键值
                NextTargetPrimary(PrimaryFieldMapRows, TargetReader, TaskCompareInfo)
            End If
        End If

        Exit Function
ErrHandler:
        Err.Raise(Err.Number, "clsTask:DecideCompareOperation", Err.Description)
    End Function

    ''' <summary>
    ''' 复制字段信息到增量表
    ''' </summary>
    ''' <param name="DataReader">数据阅读器</param>
    ''' <param name="UpdatedTable">增量表</param>
    ''' <param name="SyncOperation">同步操作（1-增，2-删，3-改）</param>
    Private Sub CopyReaderToUpdatedTable(ByVal DataReader As OleDbDataReader, ByVal UpdatedTable As DataTable, ByVal SyncOperation As Integer)

        Dim newRow As DataRow
        Dim ifield As Integer

        On Error GoTo ErrHandler

        '复制原始数据信息到 Target 的新行中
        newRow = UpdatedTable.NewRow
        ' Reader column ifield lands in table column ifield+3, after the pointer, number and label
        ' columns. Each reader has one column per FieldMap row, matching the table's target
        ' columns.
        For ifield = 0 To DataReader.FieldCount - 1
            newRow(ifield + 3) = DataReader(ifield)
        Next
        If SyncOperation = SyncOperation_Update Then
            ' The original row was appended just before this call, so the count equals its 1-based
            ' position. The first update stores 1 for OriginalDataInCompare row index 0.
            newRow(0) = OriginalDataInCompare.Rows.Count                       '修改增量表单独有的列-原数据指针
        Else
            newRow(0) = 0
        End If
        ' Running numbers 1, 2, 3 … follow the order rows are added, across all operation kinds.
        newRow(1) = UpdatedTable.Rows.Count + 1
        If SyncOperation = SyncOperation_Insert Then
            ' The labels match the words in the progress text. An operation value outside the
            ' three leaves the label unset.
            newRow(2) = "增"
        ElseIf SyncOperation = SyncOperation_Delete Then
            newRow(2) = "删"
        ElseIf SyncOperation = SyncOperation_Update Then
            newRow(2) = "改"
        End If

        '将新行放入 Target 中
        UpdatedTable.Rows.Add(newRow)
        Exit Sub
ErrHandler:
        Err.Raise(Err.Number, "clsTask:CopyReaderToUpdatedTable", Err.Description)
    End Sub

    ''' <summary>
    ''' 复制字段信息，仅用于原始数据备份
    ''' </summary>
    ''' <param name="Reader">数据阅读器</param>
    ''' <param name="DataTable">目标表</param>
    Private Sub CopyReaderToDataTable(ByVal Reader As OleDbDataReader, ByVal DataTable As DataTable)

        Dim newRow As DataRow
        Dim ifield As Integer

        On Error GoTo ErrHandler

        '复制原始数据信息到 Target 的新行中
        newRow = DataTable.NewRow
        ' Plain positional copy. It fits OriginalDataInCompare because both that table and the
        ' target reader follow TargetFields.
        For ifield = 0 To Reader.FieldCount - 1
            newRow(ifield) = Reader(ifield)
        Next

        '将新行放入 Target 中
        DataTable.Rows.Add(newRow)
        Exit Sub
ErrHandler:
        Err.Raise(Err.Number, "clsTask:CopyReaderToDataTable", Err.Description)
    End Sub


    '***********************************************************************************


    Public Delegate Sub TaskEndEventHandler(ByVal TaskID As Long)
    ''' <summary>
    ''' Raised on a normal finish, on a stop (UserStop 1) and on an error, by both Sync and Compare.
    ''' A pause (UserStop 2) raises nothing, so listeners see no end for a paused run.
    ''' </summary>
    Public Event TaskEndEvent As TaskEndEventHandler
End Class
