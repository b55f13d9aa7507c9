''' <summary>
''' Saves and reopens tasks through frmSetTask, then checks the TaskList, FieldMap and OperateLog
''' rows written to the internal database. SaveNewTask builds a one-row Src table and a Dst table
''' whose columns each test can choose. It fills the first two tabs and runs the test's own checks
''' or changes before it triggers the save. TaskIDForSetTask chooses the mode: 0 adds a task, which
''' gets ID 1 in the fresh database, and 1 opens that task for change.
''' </summary>
Public Class SetTaskTests
    Private Const Source As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=.\source.mdb;"
    Private Const Target As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=.\target.mdb;"

    ''' <summary>
    ''' Adds task "New" from Src to Dst through frmSetTask: tabs 1 and 2 are filled, Fill checks or
    ''' sets the rest, then 确定 saves it.
    ''' </summary>
    Private Shared Function SaveNewTask(ByVal Fill As Action(Of frmSetTask), Optional ByVal TargetColumns As String = "ID INTEGER, Name VARCHAR(20), Extra TEXT") As Workspace
        Dim Work As New Workspace
        Work.Run("source.mdb", "create table Src (ID INTEGER PRIMARY KEY, Name VARCHAR(20)); insert into Src values (1, 'a')")
        Work.Run("target.mdb", "create table Dst (" & TargetColumns & ")")
        TaskIDForSetTask = 0
        Using Edit As New frmSetTask
            Edit.Show()
            Edit.txtTaskName.Text = "New"
            Edit.txtSourceDBConnStr.Text = Source
            Edit.txtTargetDBConnStr.Text = Target
            ' The tab switch alone does not fire the handler, so it is called directly. The combos
            ' must hold the table lists before index 0 can be selected.
            Edit.TabSetTask.SelectedIndex = 1
            Workspace.Handle(Edit, "TabSetTask_Click")
            Edit.ComboSourceTable.SelectedIndex = 0
            Edit.ComboTargetTable.SelectedIndex = 0
            Fill(Edit)
            Workspace.Handle(Edit, "cmdSave_Click")
        End Using
        Return Work
    End Function

    <Fact>
    Public Sub AddSavesTheTaskItsFieldMapAndTheLog()
        Dim Work As Workspace = SaveNewTask(
            Sub(Edit)
                ' Cell 1 holds the type, 3 the length, 4 the target field and 8 the key tick. The
                ' map has two rows because Src has only ID and Name, and Dst's Extra column is
                ' left unmapped. The length of 20 comes from VARCHAR(20) through the "Columns"
                ' schema.
                Assert.Equal(1, CType(Edit.DataGridSource.DataSource, DataTable).Rows.Count)
                Assert.Equal(2, Edit.DataGridFieldMap.RowCount)
                Assert.Equal("Integer", Edit.DataGridFieldMap.Rows(0).Cells(1).Value)
                Assert.Equal("ID", Edit.DataGridFieldMap.Rows(0).Cells(4).Value)
                Assert.Equal(True, Edit.DataGridFieldMap.Rows(0).Cells(8).Value)
                Assert.Equal(20L, Edit.DataGridFieldMap.Rows(1).Cells(3).Value)
            End Sub)
        Assert.Equal("1 New Src Dst", Work.Run("DBSync.mdb", "select TaskID || ' ' || TaskName || ' ' || SourceTable || ' ' || TargetTable from TaskList where CreateTime is not null"))
        Assert.Equal("ID ID 1,Name Name 0", Work.Run("DBSync.mdb", "select group_concat(SourceFieldName || ' ' || TargetFieldName || ' ' || PrimaryKey) from FieldMap where TaskID = 1"))
        ' Operation 1 is the entry logged when a task is added.
        Assert.Equal(1L, Work.Run("DBSync.mdb", "select Operation from OperateLog where TaskID = 1"))
    End Sub

    <Fact>
    Public Sub ARunOnceTaskKeepsItsIntervalTextAndItsSQL()
        Const Range As String = "select * from Src where ID < 5"
        Dim Work As Workspace = SaveNewTask(
            Sub(Edit)
                ' A non-numeric interval is saved as the text "abc" with IntervalUnit 2. On
                ' reopening, the form shows 10 instead.
                Edit.txtSyncInterval.Text = "abc"
                Edit.txtSQLForSourceRange.Text = Range
            End Sub)
        Assert.Equal("abc 2 " & Range, Work.Run("DBSync.mdb", "select SyncInterval || ' ' || IntervalUnit || ' ' || SQLForSourceRange from TaskList where TaskID = 1"))
        TaskIDForSetTask = 1
        Using Edit As New frmSetTask
            Edit.Show()
            Assert.Equal("10", Edit.txtSyncInterval.Text)
            Assert.Equal(Range, Edit.txtSQLForSourceRange.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AnIncrementalTaskIsNotSavedWhenItsTickedKeyHasNoTarget()
        Dim Shown As Func(Of String) = Nothing
        Dim Work As Workspace = SaveNewTask(
            Sub(Edit)
                Assert.Equal(True, Edit.DataGridFieldMap.Rows(0).Cells(8).Value)
                Edit.RadioSyncDifference.Checked = True
                ' The answering thread is started inside Fill, before cmdSave_Click runs, so it is
                ' already watching when the message box opens.
                Shown = Workspace.Answer(DialogResult.OK)
            End Sub, "Name VARCHAR(20)")
        Assert.Equal("提示", Shown())
        Assert.Equal(0L, Work.Run("DBSync.mdb", "select count(*) from TaskList"))
    End Sub

    <Fact>
    Public Sub ModifyShowsTheSavedTaskAndSavesItUnderTheSameID()
        Dim Work As New Workspace
        ' Style 2 with insert 1, delete 0 and update 1 should appear as the incremental radio
        ' button being checked and the delete box being clear.
        Work.AddTask(2, 1, 0, 1, "", "")
        TaskIDForSetTask = 1
        Using Edit As New frmSetTask
            Edit.Show()
            Assert.Equal("T", Edit.txtTaskName.Text)
            Assert.Equal("T", Edit.ComboTargetTable.Text)
            Assert.Equal(3, Edit.DataGridFieldMap.RowCount)
            Assert.Equal(True, Edit.DataGridFieldMap.Rows(0).Cells(8).Value)
            Assert.True(Edit.RadioSyncDifference.Checked)
            Assert.False(Edit.chkSyncDelete.Checked)
            Edit.txtTaskName.Text = "Renamed"
            ' Clearing the target name of the third row (Data) drops that field from the saved
            ' map, which leaves "ID,Name". Operation 2 is then logged for the change.
            Edit.DataGridFieldMap.Rows(2).Cells(4).Value = ""
            Workspace.Handle(Edit, "cmdSave_Click")
        End Using
        Assert.Equal("Renamed", Work.Run("DBSync.mdb", "select TaskName from TaskList where TaskID = 1 and UpdateTime is not null"))
        Assert.Equal("ID,Name", Work.Run("DBSync.mdb", "select group_concat(TargetFieldName) from FieldMap where TaskID = 1"))
        Assert.Equal(2L, Work.Run("DBSync.mdb", "select Operation from OperateLog where TaskID = 1"))
    End Sub
End Class
