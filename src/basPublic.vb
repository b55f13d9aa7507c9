' Shared module for the synchronisation program: it holds the numeric codes for database types,
' sync styles, task states and log operations, plus the global state that the forms and task class
' read and write, such as the tool's own connection string, the log folder and one run-info record
' per task. Its OleDb helpers open connections and run queries. On failure they write to the
' monthly log file through LogToFile and return Nothing, 0 or an empty string instead of raising.
' The Create*Command builders turn a comma-separated column list into positional-parameter
' commands bound to DataRow columns, while CreateInsertSQL builds literal SQL for the operation
' log. DBSyncConnStr must be set before LogOperation is called, and LogDir before anything is
' logged.
Option Strict Off
Option Explicit On
Imports System
Imports System.IO
Imports System.Data.OleDb
Imports System.CodeDom
Imports System.CodeDom.Compiler

Module basPublic
    Public Const DBSyncVersion As String = "V1.0"
    '同步中断之前重复次数限制，以免无休止重复
    Public Const SyncRepeat_Max As Integer = 10
    '仅仅同步到目标数据库而不同步回源库时，定义强制中断之前源或目标数据库最大行数限制
    Public Const SyncScalar_Max As Integer = 10000
    '比较时的最大行数
    Public Const CompareScalar_Max As Integer = 100000
    '模块名称
    Public Const Module_TaskList As String = "frmTaskList"
    Public Const Module_Public As String = "basPublic"
    Public Const Module_ViewLog As String = "frmViewLog"
    Public Const Module_SetTask As String = "frmSetTask"
    Public Const Module_Task As String = "clsTask"
    Public Const Module_Compare As String = "frmCompare"
    '数据库类型
    Public Const DBType_Access As Integer = 1
    Public Const DBType_SQLServer As Integer = 2
    Public Const DBType_Oracle As Integer = 3
    Public Const DBType_MySQL As Integer = 4
    Public Const DBType_DB2 As Integer = 5
    Public Const DBType_ExcelFile As Integer = 6
    Public Const DBType_TextFile As Integer = 7
    Public Const DBType_Others As Integer = 8
    Public Const DBConnectionStringWebsite As String = "http://www.dbsync-vendor.example/dbsync.htm"
    ''' <summary>
    ''' Declared with upper bound 8, so each array has slots 0 to 8. Each DBType_ constant from 1 to
    ''' 8 indexes its own slot directly, and slot 0 matches no constant.
    ''' </summary>
    Public DBTypeCaption(8) As String
    Public DBConnStrSourceSample(8) As String
    Public DBConnStrTargetSample(8) As String

    '同步方式
    Public Const SyncStyle_CopyAndInsert As Integer = 1
    Public Const SyncStyle_SyncDifference As Integer = 2
    '操作类型
    Public Const SyncOperation_Insert As Integer = 1
    Public Const SyncOperation_Delete As Integer = 2
    Public Const SyncOperation_Update As Integer = 3
    '同步周期
    Public Const SyncRegulation_OnceOnly As Integer = 1
    Public Const SyncRegulation_Repeat As Integer = 2
    '时间间隔量度单位
    Public Const IntervalUnit_Second As Integer = 1
    Public Const IntervalUnit_Minutes As Integer = 2
    Public Const IntervalUnit_Hour As Integer = 3
    Public Const IntervalUnit_Day As Integer = 4
    Public Const IntervalUnit_Week As Integer = 5
    Public Const IntervalUnit_Month As Integer = 6
    ''' <summary>
    ''' Indexed by the IntervalUnit_ constants, so slot 0 is blank. The letters are the interval
    ''' strings used by VB's DateAdd and DateDiff; for example IntervalUnit_Week (5) gives "ww".
    ''' </summary>
    Public IntervalUnit_CalChar() As String = New String() {"", "s", "n", "h", "d", "ww", "m"}
    '运行状态
    Public Const TaskStatus_Ready As Integer = 1
    Public Const TaskStatus_Reading As Integer = 2
    Public Const TaskStatus_Doing As Integer = 3
    Public Const TaskStatus_Done As Integer = 4
    Public Const TaskStatus_UserStop As Integer = 5
    Public Const TaskStatus_ErrorStop As Integer = 6
    Public Const TaskStatus_TrialStop As Integer = 7
    ''' <summary>
    ''' Indexed by the TaskStatus_ constants. For example, TaskStatus_Done (4) gives the "完成" text,
    ''' and slot 0 is an empty string for an unset status.
    ''' </summary>
    Public SyncStatusDesc() As String = New String() {"", "就绪", "正在读取数据...可能需要一些时间，请稍候。", "正在同步", "完成", "用户中止", "出错中止", "中止，免费版最多自动重复"}
    '日志操作内容
    Public Const AddTask As Integer = 1
    Public Const ModifyTask As Integer = 2
    Public Const DeleteTask As Integer = 3
    Public Const StartSync As Integer = 4
    Public Const UserStopSync As Integer = 5
    Public Const ErrorStopSync As Integer = 6
    Public Const FinishSync As Integer = 7
    Public Const DeleteOperateLog As Integer = 8
    Public Const StartCompare As Integer = 9
    Public Const UserStopCompare As Integer = 10
    Public Const ErrorStopCompare As Integer = 11
    Public Const FinishCompare As Integer = 12
    ''' <summary>
    ''' The log codes that frmSetTask.cmdSave_Click writes for a new and for a saved task.
    ''' </summary>
    Public Enum LogType
        AddTask = basPublic.AddTask
        SaveTask = basPublic.ModifyTask
    End Enum
    '逻辑
    Public Const Logic_Yes As Integer = 1
    Public Const Logic_No As Integer = 0
    'Connection String for DBSync
    Public DBSyncConnStr As String
    'TaskID When Call frmSetTask
    Public TaskIDForSetTask As Long
    Public TaskIDForOperateLog As Long
    Public TaskIDForCompare As Long
    '源目标连接字符串测试过
    Public SourceDBConnStrOK As Boolean
    Public TargetDBConnStrOK As Boolean
    '不同步任务的运行信息
    Public LogDir As String
    ''' <summary>
    ''' Run-time state for one task: its status, start, stop and next-start times, the repeat
    ''' counter, and row, pass, insert, delete and update counts. It is kept in TaskSyncInfo for
    ''' sync runs and in TaskCompareInfo for a compare run.
    ''' </summary>
    Structure TaskRunInfoStructure
        Dim TaskID As Integer
        Dim UserStop As Integer
        Dim Status As Integer
        Dim StatusDesc As String
        Dim StartTime As Date
        Dim StopTime As Date
        Dim NextStartTime As Date
        Dim RepeatCount As Long
        Dim SourceRowCount As Long
        Dim TargetRowCount As Long
        Dim SourcePassedCount As Long
        Dim TargetPassedCount As Long
        Dim InsertCount As Long
        Dim DeleteCount As Long
        Dim UpdateCount As Long
    End Structure
    ''' <summary>
    ''' Starts as an empty array rather than Nothing, so Length is 0 and GetTaskIndex can append the
    ''' first entry at index 0.
    ''' </summary>
    Public TaskSyncInfo() As TaskRunInfoStructure = {}
    Public TaskCompareInfo As TaskRunInfoStructure
    Public UpdatedDataInCompare As New DataTable
    Public OriginalDataInCompare As New DataTable

    ''' <summary>
    ''' Returns an open connection, or Nothing for a blank string or a failed open. Failures are
    ''' only logged, so callers must test the result for Nothing.
    ''' </summary>
    Public Function OpenConn(ByVal DBConnStr As String) As OleDbConnection
        '返回 ADO Connection 对象
        Dim objConn As New OleDbConnection
        On Error GoTo GetErr
        
        OpenConn = Nothing
        ' This check also guards the Substring below, which would fail on an empty string because
        ' Length - 1 would be -1.
        If Trim(DBConnStr).Length() <= 0 Then Exit Function
        ' A trailing semicolon is added when missing. For example, "Provider=X;Data Source=y"
        ' becomes "Provider=X;Data Source=y;".
        If DBConnStr.Substring(DBConnStr.Length() - 1) <> ";" Then
            DBConnStr = DBConnStr & ";"
        End If
        objConn.ConnectionString = DBConnStr
        objConn.Open()
        ' Connection state is checked after Open, so the connection is returned only when it
        ' really reports Open.
        If objConn.State <> ConnectionState.Open Then
            Exit Function
        Else
            OpenConn = objConn
        End If

        Exit Function
GetErr:
        LogToFile(Module_Public, "OpenConn", Err.Description, Err.Number)
    End Function
    ''' <summary>
    ''' Fills a new DataSet through a data adapter and returns its first table. It returns Nothing
    ''' when the connection is not open, when Conn is Nothing (the State check raises and the
    ''' handler logs it), or when the query fails.
    ''' </summary>
    Public Function GetDataTable(ByVal strSQL As String, ByVal Conn As OleDbConnection) As DataTable
        Dim Comm As New OleDbCommand
        Dim da As New OleDbDataAdapter
        Dim ds As New DataSet

        On Error GoTo GetErr
        GetDataTable = Nothing
        If Conn.State <> ConnectionState.Open Then
            Exit Function
        End If
        '以下代码替代rs.Open sql, cn
        Comm.Connection = Conn
        Comm.CommandText = strSQL
        da.SelectCommand = Comm
        da.Fill(ds)
        ' Only the first result table is returned; any further result sets from a batch are
        ' dropped.
        Return ds.Tables(0)
GetErr:
        LogToFile(Module_Public, "GetDataTable", Err.Description, Err.Number)
    End Function
    ''' <summary>
    ''' Returns a live reader on the caller's connection. The caller owns it and must close it
    ''' before the connection runs another command; a closed connection or a failure yields Nothing.
    ''' </summary>
    Public Function GetDataReader(ByVal strSQL As String, ByVal Conn As OleDbConnection) As OleDbDataReader
        Dim Comm As New OleDbCommand

        On Error GoTo GetErr
        GetDataReader = Nothing
        If Conn.State <> ConnectionState.Open Then
            Exit Function
        End If
        Comm.Connection = Conn
        Comm.CommandText = strSQL
        GetDataReader = Comm.ExecuteReader
        Exit Function
GetErr:
        LogToFile(Module_Public, "GetDataReader", Err.Description, Err.Number)
    End Function
    ''' <summary>
    ''' Returns the first column of the first row as a Long, or 0 when the connection is not open or
    ''' the query fails.
    ''' </summary>
    Public Function GetDataScalar(ByVal strSQL As String, ByVal Conn As OleDbConnection) As Long
        Dim Comm As New OleDbCommand

        On Error GoTo GetErr
        GetDataScalar = 0
        If Conn.State <> ConnectionState.Open Then
            Exit Function
        End If
        Comm.Connection = Conn
        Comm.CommandText = strSQL
        ' With Option Strict Off the scalar is converted implicitly. A DBNull result, such as MAX
        ' over an empty table, fails the conversion, so the handler logs it and the preset 0 is
        ' returned.
        GetDataScalar = Comm.ExecuteScalar
        Exit Function
GetErr:
        LogToFile(Module_Public, "GetDataScalar", Err.Description, Err.Number)
    End Function
    ''' <summary>
    ''' Returns the table's primary key columns as bracketed names joined with no separator, or ""
    ''' when the table has no key or the lookup fails.
    ''' </summary>
    Public Function GetPrimaryKey(ByVal strTable As String, ByVal Conn As OleDbConnection) As String
        Dim Comm As New OleDbCommand
        Dim da As New OleDbDataAdapter
        Dim dt As New DataTable
        Dim d As DataColumn

        On Error GoTo GetErr
        GetPrimaryKey = ""
        If Conn.State <> ConnectionState.Open Then
            Exit Function
        End If
        Comm.Connection = Conn
        ' The condition 1 < 0 is never true, so no rows are read; only the column schema comes
        ' back.
        Comm.CommandText = "select * from " & strTable & " where 1 < 0"
       
        '以填充数据集的方式获取主键列表
        da.SelectCommand = Comm
        ' AddWithKey plus FillSchema with SchemaType.Source makes the adapter fill dt.PrimaryKey
        ' from the source table's key.
        da.MissingSchemaAction = MissingSchemaAction.AddWithKey
        da.FillSchema(dt, SchemaType.Source)
        For Each d In dt.PrimaryKey
            ' For example, a key on ID and Code gives "[ID][Code]". A table with no key leaves the
            ' loop empty and the result stays "".
            GetPrimaryKey = GetPrimaryKey & "[" & d.ColumnName & "]"
        Next
        Exit Function
GetErr:
        LogToFile(Module_Public, "GetPrimaryKey", Err.Description, Err.Number)
    End Function
    Private Sub GetSchemaInfo(ByVal connection As OleDbConnection)
        On Error GoTo GetErr
        Dim Schema As DataTable
        Dim cmd As New System.Data.OleDb.OleDbCommand("SELECT * FROM OperateLog", connection)
        Dim reader As System.Data.OleDb.OleDbDataReader = cmd.ExecuteReader()
        Schema = reader.GetSchemaTable()
        Dim row As DataRow
        For Each row In Schema.Rows
            Dim column As DataColumn
            For Each column In Schema.Columns
            Next
        Next
        Exit Sub
GetErr:
        LogToFile(Module_Public, "GetSchemaInfo", Err.Description, Err.Number)
    End Sub

    ''' <summary>
    ''' Linear search for id in a one-dimensional array, returning its first index or -1. Elements
    ''' are compared late-bound under Option Strict Off.
    ''' </summary>
    Public Function GetIndex(ByVal id As String, ByVal IDArray As Array) As Integer
        Dim i As Integer
        GetIndex = -1
        On Error Resume Next '必须要恢复
        Dim arrsize As Integer
        ' Resume Next keeps this line from stopping the function. Error 13 (type mismatch) returns
        ' -1 at once.
        arrsize = UBound(IDArray, 1)
        If Err.Number = 13 Then
            Exit Function
        End If
        ' An empty array has UBound -1, so the loop is skipped and -1 is returned.
        If arrsize >= 0 Then
            For i = 0 To arrsize
                If IDArray(i) = id Then
                    GetIndex = i
                    Exit For
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Finds the first combo item whose text matches Caption, ignoring case and surrounding spaces,
    ''' so " Access" matches "access". Returns -1 when there are no items or no match.
    ''' </summary>
    Public Function GetSelectedIndex(ByVal Caption As String, ByVal curComboBox As ComboBox) As Integer
        Dim i As Integer
        Dim arrsize As Integer
        GetSelectedIndex = -1
        On Error Resume Next '必须要恢复
        arrsize = curComboBox.Items.Count

        If arrsize > 0 Then
            For i = 0 To arrsize - 1
                If LCase(Trim(curComboBox.Items(i))) = LCase(Trim(Caption)) Then
                    GetSelectedIndex = i
                    Exit For
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Builds an INSERT command whose parameters are bound by SourceColumn, so a DataAdapter can
    ''' fill them from each DataRow. The table name is inserted unbracketed; field names are trimmed
    ''' and bracketed.
    ''' </summary>
    Public Function CreateInsertCommand(ByVal Conn As IDbConnection, ByVal table As String, ByVal Fields As String) As IDbCommand
        Const Module_Name As String = "CreateInsertCommand"
        Dim FA() As String, i As Long, LB As Long, UB As Long
        Dim FieldList As String, VList As String, strSQL As String

        On Error GoTo GetErr
        CreateInsertCommand = Nothing
        Dim Comm As IDbCommand = Conn.CreateCommand

        '读取字段定义
        FA = Split(Fields, ",")
        LB = LBound(FA)
        UB = UBound(FA)
        FieldList = ""
        VList = ""
        For i = LB To UB
            FieldList = FieldList & "[" & Trim(FA(i)) & "]"
            ' OleDb parameters are positional, so each "?" pairs with the parameter added in the
            ' same loop pass, and the parameter names are only labels.
            VList = VList & "?"
            Dim param As IDbDataParameter = Comm.CreateParameter()
            ' The Current version sends each row's present values, which is what a new row holds.
            param.SourceVersion = DataRowVersion.Current
            param.ParameterName = "@" & Trim(FA(i))
            param.SourceColumn = Trim(FA(i))
            Comm.Parameters.Add(param)
            If i < UB Then
                FieldList = FieldList & ","
                VList = VList & ","
            End If
        Next

        ' For example, table T with Fields "A, B" gives the text "insert into T", then "([A],[B])"
        ' and "values(?,?)" on separate lines, with parameters @A and @B reading columns A and B.
        strSQL = "insert into " & table & Chr(13) & Chr(10) & " (" & FieldList & ") " & _
            Chr(13) & Chr(10) & " values(" & VList & ") "
        Comm.CommandText = strSQL
        Comm.Connection = Conn
        CreateInsertCommand = Comm
        Exit Function
GetErr:
        LogToFile(Module_Public, "CreateInsertCommand", Err.Description, Err.Number)
    End Function
    ''' <summary>
    ''' Builds an UPDATE command that sets every listed field and matches rows on every key field
    ''' joined with "and". The SET parameters are added first and the key parameters after them,
    ''' matching the order of the "?" marks.
    ''' </summary>
    Public Function CreateUpdateCommand(ByVal Conn As IDbConnection, ByVal table As String, ByVal Fields As String, ByVal KeyFields As String) As IDbCommand
        Const Module_Name As String = "CreateUpdateCommand"
        Dim FA() As String, KeyFA() As String, i As Long, LB As Long, UB As Long
        Dim FieldList As String, KeyList As String, strSQL As String

        On Error GoTo GetErr
        CreateUpdateCommand = Nothing
        Dim Comm As IDbCommand = Conn.CreateCommand

        '读取字段定义
        FA = Split(Fields, ",")
        LB = LBound(FA)
        UB = UBound(FA)
        FieldList = ""
        ' Each SET parameter reads the row's Current value, so edited values are what get written.
        For i = LB To UB
            FieldList = FieldList & "[" & Trim(FA(i)) & "]=?"
            Dim param As IDbDataParameter = Comm.CreateParameter()
            param.ParameterName = "@" & Trim(FA(i))
            param.SourceVersion = DataRowVersion.Current
            param.SourceColumn = Trim(FA(i))
            Comm.Parameters.Add(param)
            If i < UB Then
                FieldList = FieldList & ","
            End If
        Next

        KeyFA = Split(KeyFields, ",")
        LB = LBound(KeyFA)
        UB = UBound(KeyFA)
        KeyList = ""
        For i = LB To UB
            KeyList = KeyList & "[" & Trim(KeyFA(i)) & "]=?"
            Dim param As IDbDataParameter = Comm.CreateParameter()
            ' The "@Key" prefix keeps a key column's parameter name distinct when the same column
            ' also appears in Fields. Its SourceVersion is Original, so the where clause finds the
            ' stored row even when its key value was edited.
            param.ParameterName = "@Key" & Trim(KeyFA(i))
            param.SourceVersion = DataRowVersion.Original
            param.SourceColumn = Trim(KeyFA(i))
            Comm.Parameters.Add(param)
            If i < UB Then
                KeyList = KeyList & " and "
            End If
        Next

        ' For example, T with Fields "Name" and KeyFields "ID" gives "update T" and "set [Name]=?
        ' where [ID]=?", with parameters @Name (Current) and @KeyID (Original).
        strSQL = "update " & table & Chr(13) & Chr(10) & _
            " set " & FieldList & _
            " where " & KeyList
        Comm.CommandText = strSQL
        Comm.Connection = Conn
        CreateUpdateCommand = Comm
        Exit Function
GetErr:
        LogToFile(Module_Public, "CreateUpdateCommand", Err.Description, Err.Number)
    End Function
    ''' <summary>
    ''' Builds a DELETE command that matches on every key column joined with "and", with one
    ''' positional parameter per key column in list order.
    ''' </summary>
    Public Function CreateDeleteCommand(ByVal Conn As IDbConnection, ByVal table As String, ByVal KeyFields As String) As IDbCommand
        Const Module_Name As String = "CreateDeleteCommand"
        Dim FA() As String, KeyFA() As String, i As Long, LB As Long, UB As Long
        Dim KeyList As String, strSQL As String

        On Error GoTo GetErr
        CreateDeleteCommand = Nothing
        Dim Comm As IDbCommand = Conn.CreateCommand

        '读取字段定义

        KeyFA = Split(KeyFields, ",")
        LB = LBound(KeyFA)
        UB = UBound(KeyFA)
        KeyList = ""
        For i = LB To UB
            KeyList = KeyList & "[" & Trim(KeyFA(i)) & "]=?"
            Dim param As IDbDataParameter = Comm.CreateParameter()
            param.ParameterName = "@Key" & Trim(KeyFA(i))
            ' Unlike the update builder, the key parameters here use the Current row version.
            param.SourceVersion = DataRowVersion.Current
            param.SourceColumn = Trim(KeyFA(i))
            Comm.Parameters.Add(param)
            If i < UB Then
                KeyList = KeyList & " and "
            End If
        Next

        strSQL = "delete from " & table & Chr(13) & Chr(10) & _
            " where " & KeyList
        Comm.CommandText = strSQL
        Comm.Connection = Conn
        CreateDeleteCommand = Comm
        Exit Function
GetErr:
        LogToFile(Module_Public, "CreateDeleteCommand", Err.Description, Err.Number)
    End Function
    ''' <summary>
    ''' Inserts one OperateLog row holding the task ID, the operation code, the current time and a
    ''' description. It opens and closes its own connection from DBSyncConnStr for each call.
    ''' </summary>
    Public Sub LogOperation(ByVal TaskID As Long, ByVal Operation As Integer, ByVal Description As String)
        Const Module_Name As String = "LogOperation"
        Dim DBSyncCnn As New OleDbConnection
        Dim Comm As New OleDbCommand
        Dim strSQL As String

        On Error GoTo GetErr
        ' When OpenConn returns Nothing, ExecuteNonQuery raises below and the handler logs it. The
        ' Nothing check there skips closing the connection.
        DBSyncCnn = OpenConn(DBSyncConnStr)
        Comm.Connection = DBSyncCnn
        ' Values are passed in the same order as the field list, because CreateInsertSQL pairs
        ' them by index.
        strSQL = CreateInsertSQL("OperateLog", "TaskID,Operation,OperateTime,Description", TaskID, _
                                 Operation, Now, Description)
        Comm.CommandText = strSQL
        Comm.ExecuteNonQuery()
        DBSyncCnn.Close()
        Exit Sub
GetErr:
        LogToFile(Module_Public, "LogOperation", Err.Description, Err.Number)
        If Not DBSyncCnn Is Nothing Then DBSyncCnn.Close()
    End Sub
    ''' <summary>
    ''' Builds an INSERT with literal values, pairing Values(i) with the i-th field name. Each value
    ''' is formatted by ChkType and DBQuoted, so values that quote to empty become Null.
    ''' </summary>
    Public Function CreateInsertSQL(ByVal table As String, ByVal Fields As String, ByVal ParamArray Values() As Object) As String
        Const Module_Name As String = "CreateInsertSQL"

        On Error GoTo GetErr

        Dim FA() As String, i As Long, LB As Long, UB As Long
        Dim FieldList As String, VList As String, strSQL As String
        FA = Split(Fields, ",")
        LB = LBound(FA)
        UB = UBound(FA)
        FieldList = ""
        VList = ""
        For i = LB To UB
            FieldList = FieldList & Trim(FA(i))
            ' DBNull and empty strings both quote to "''", so both are written as Null. For
            ' example, ("x", DBNull) gives values('x',Null).
            If DBQuoted(ChkType(Values(i))) = "''" Then
                VList = VList & "Null"
            Else
                VList = VList & DBQuoted(ChkType(Values(i)))
            End If
            If i < UB Then
                FieldList = FieldList & ","
                VList = VList & ","
            End If
        Next

        ' Field names here are trimmed but not bracketed, unlike in CreateInsertCommand.
        strSQL = "insert into " & table & Chr(13) & Chr(10) & " (" & FieldList & ") " & _
            Chr(13) & Chr(10) & " values(" & VList & ") "
        CreateInsertSQL = strSQL
        Exit Function
GetErr:
        LogToFile(Module_Public, "CreateInsertSQL", Err.Description, Err.Number)
    End Function
    ''' <summary>
    ''' Normalises a value before quoting: DBNull becomes "", a Date becomes its string form, and
    ''' anything else passes through unchanged.
    ''' </summary>
    Public Function ChkType(ByVal val As Object) As Object
        Const Module_Name As String = "ChkType"
        On Error GoTo GetErr
        If IsDBNull(val) Then
            ChkType = ""
        Else
            '格式数为日期型
            If VarType(val) = vbDate Then
                ' CStr formats the date with the current culture's settings, so the SQL text
                ' depends on the machine's regional format.
                ChkType = CStr(val)
            Else
                ChkType = val
            End If
        End If
        Exit Function
GetErr:
        LogToFile(Module_Public, "ChkType", Err.Description, Err.Number)
    End Function
    ''' <summary>
    ''' Wraps the value in single quotes and doubles any embedded quote. DBNull gives "''".
    ''' </summary>
    Public Function DBQuoted(ByVal varTemp As Object) As String
        Const Module_Name As String = "DBQuoted"
        '返回带有单引号的字符串
        On Error GoTo GetErr
        If IsDBNull(varTemp) Then
            DBQuoted = "''"
        Else
            ' For example, it's becomes 'it''s', which SQL reads back as the original text.
            varTemp = Replace(CStr(varTemp), "'", "''")
            DBQuoted = "'" & varTemp & "'"
        End If
        Exit Function
GetErr:
        LogToFile(Module_Public, "DBQuoted", Err.Description, Err.Number)
    End Function

    ''' <summary>
    ''' Appends one tab-separated line (time, module, function, error number, description) to a log
    ''' file named by year and month.
    ''' </summary>
    Public Function LogToFile(ByVal ModuleName As String, ByVal FuncName As String, ByVal strDesc As String, Optional ByVal ErrNo As String = "") As Boolean
        Dim strFile As String
        Dim DirFile As DirectoryInfo
        Dim strMsg As String
        Dim sw As StreamWriter
        ' Resume Next keeps every failure here silent, so a log write that fails inside another
        ' function's error handler raises nothing further.
        On Error Resume Next
        LogToFile = False
        ' LogDir is joined with no separator, so it must end in one. The month is not zero-padded:
        ' the third month gives a name ending in "-3.log".
        strFile = LogDir & Year(Now()) & "-" & Month(Now()) & ".log"
        ' The log folder is created on first use when it does not exist.
        DirFile = Directory.GetParent(strFile)
        If (Not DirFile.Exists()) Then
            Directory.CreateDirectory(DirFile.FullName())
        End If
        strMsg = Now() & ControlChars.Tab & ModuleName & ControlChars.Tab & FuncName _
        & ControlChars.Tab & ErrNo & ControlChars.Tab & strDesc
        ' Append mode (True) adds to the month's file instead of replacing it.
        sw = New StreamWriter(strFile, True)
        sw.WriteLine(strMsg)
        sw.Close()
    End Function

    ''' <summary>
    ''' Returns True only when both arrays have the same length and every byte matches. It stops at
    ''' the first differing byte.
    ''' </summary>
    Public Function BytesIsTheSame(ByVal ByteA() As Byte, ByVal ByteB() As Byte) As Boolean
        Dim IsTheSame As Boolean, i As Long
        IsTheSame = True
        If ByteA.Length <> ByteB.Length Then
            IsTheSame = False
        Else
            For i = 0 To ByteA.Length - 1
                If ByteA(i) <> ByteB(i) Then
                    IsTheSame = False
                    Exit For
                End If
            Next
        End If
        BytesIsTheSame = IsTheSame
    End Function
    ''' <summary>
    ''' Finds the TaskSyncInfo slot for a task ID, or appends a new Ready entry and returns its
    ''' index, so each task ID gets one slot.
    ''' </summary>
    Public Function GetTaskIndex(ByVal TaskID As Long) As Integer
        Const Module_Name As String = "GetTaskIndex"
        On Error GoTo GetErr

        Dim i As Integer
        Dim NewIndex As Integer
        Dim Exist As Boolean = False
        NewIndex = 0
        If IsNothing(TaskSyncInfo) Then
            NewIndex = 0
        Else
            ' The current length is also the index a new entry would take. For example, with IDs
            ' 5, 7 and 9 stored, asking for 8 appends it at index 3.
            NewIndex = TaskSyncInfo.Length
            For i = 0 To NewIndex - 1
                If TaskSyncInfo(i).TaskID = TaskID Then
                    GetTaskIndex = i
                    Exist = True
                    Exit For
                End If
            Next
        End If
        If Not Exist Then
            ' ReDim Preserve grows the array by one and keeps existing entries. Its counters start
            ' at the structure's default of 0.
            ReDim Preserve TaskSyncInfo(NewIndex)
            TaskSyncInfo(NewIndex).TaskID = TaskID
            TaskSyncInfo(NewIndex).UserStop = 0
            TaskSyncInfo(NewIndex).Status = TaskStatus_Ready
            TaskSyncInfo(NewIndex).StatusDesc = ""
            ' Assigning Nothing to a Date field sets it to Date's default value, which marks the
            ' times as not yet set.
            TaskSyncInfo(NewIndex).StartTime = Nothing
            TaskSyncInfo(NewIndex).StopTime = Nothing
            TaskSyncInfo(NewIndex).NextStartTime = Nothing
            GetTaskIndex = NewIndex
        End If

        Exit Function
GetErr:
        LogToFile(Module_Public, "GetTaskIndex", Err.Description, Err.Number)
    End Function
    Private Sub TryEVAL()
        Dim expr As String = "3 + 4"

        ' Create an instance of ScriptControl
        Dim Type As Type = Type.GetTypeFromProgID("MSScriptControl.ScriptControl")
        Dim Instance As Object = Activator.CreateInstance(Type)

        ' Set Language property to javascript instance
        Type.InvokeMember("Language", System.Reflection.BindingFlags.SetProperty, Nothing, Instance, New Object() {"javascript"})
        ' run evaluation
        Dim Result As Object = Type.InvokeMember("Eval", System.Reflection.BindingFlags.InvokeMethod, Nothing, Instance, New Object() {expr})
        MsgBox("method 1: " & CStr(Result))

        'codedom
        Dim provider As CodeDomProvider = New VBCodeProvider
        Dim parameters As CompilerParameters = New CompilerParameters
        Dim results As CompilerResults = Nothing
        Dim compiledInstance As Object = Nothing
        Dim compiledResult As Object = Nothing

        Dim source As String = "Public Class MainClass " & vbCrLf & _
                                "   Public Shared Function Eval() As Integer" & vbCrLf & _
                                "      Return 4 + 4" & vbCrLf & _
                                "   End Function" & vbCrLf & _
                                "End Class"
        parameters.CompilerOptions = "/t:library"
        parameters.GenerateInMemory = True
        results = provider.CompileAssemblyFromSource(parameters, source)

        If (results.Errors.Count <> 0) Then
            MsgBox("Error")
        End If
        compiledInstance = results.CompiledAssembly.CreateInstance("MainClass")
        compiledResult = compiledInstance.GetType.GetMethod("Eval").Invoke(compiledInstance, Nothing)
        MsgBox("method 2: " & CStr(compiledResult))

        'DataTable
        Dim t As New DataTable
        With t
            .Columns.Add("Val1", GetType(Integer))
            .Columns.Add("Val2", GetType(Integer))
            .Columns.Add("Result").Expression = String.Format("Val1 + Val2")

            .Rows.Add(New Object() {3, 4})

        End With
        MsgBox("method 3: " & t.Rows(0)("Result"))
    End Sub

End Module
