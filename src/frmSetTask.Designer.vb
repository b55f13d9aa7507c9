<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetTask
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetTask))
        Me.TabSetTask = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lblTaskID = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblDBPrompt = New System.Windows.Forms.Label()
        Me.GroupBoxTargetDB = New System.Windows.Forms.GroupBox()
        Me.cmdMoreConnStr2 = New System.Windows.Forms.Button()
        Me.cmdConnectTargetDB = New System.Windows.Forms.Button()
        Me.txtTargetDBConnStrSample = New System.Windows.Forms.TextBox()
        Me.txtTargetDBConnStr = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ComboTargetDBType = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBoxSourceDB = New System.Windows.Forms.GroupBox()
        Me.cmdMoreConnStr1 = New System.Windows.Forms.Button()
        Me.cmdConnectSourceDB = New System.Windows.Forms.Button()
        Me.txtSourceDBConnStrSample = New System.Windows.Forms.TextBox()
        Me.txtSourceDBConnStr = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboSourceDBType = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtTaskName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lblTablePrompt = New System.Windows.Forms.Label()
        Me.DataGridTarget = New System.Windows.Forms.DataGridView()
        Me.DataGridSource = New System.Windows.Forms.DataGridView()
        Me.ComboTargetTable = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ComboSourceTable = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DataGridFieldMap = New System.Windows.Forms.DataGridView()
        Me.Source_COLUMN_NAME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Source_DATA_TYPE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Source_IS_NULLABLE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Source_CHARACTER_MAXIMUM_LENGTH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Target_COLUMN_NAME = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Target_DATA_TYPE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Target_IS_NULLABLE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Target_CHARACTER_MAXIMUM_LENGTH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Source_PrimaryKey = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.lblFieldPrompt = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cmdTestSQLForUpdateTarget = New System.Windows.Forms.Button()
        Me.cmdTestSQLForUpdateSource = New System.Windows.Forms.Button()
        Me.txtSQLForUpdateTarget = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtSQLForUpdateSource = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ComboIntervalUnit = New System.Windows.Forms.ComboBox()
        Me.txtSyncInterval = New System.Windows.Forms.TextBox()
        Me.RadioSyncRepeat = New System.Windows.Forms.RadioButton()
        Me.RadioSyncOnceOnly = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkSyncUpdate = New System.Windows.Forms.CheckBox()
        Me.chkSyncDelete = New System.Windows.Forms.CheckBox()
        Me.chkSyncInsert = New System.Windows.Forms.CheckBox()
        Me.RadioSyncDifference = New System.Windows.Forms.RadioButton()
        Me.RadioCopyAndInsert = New System.Windows.Forms.RadioButton()
        Me.lblOtherPrompt = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdTestSQLForTargetRange = New System.Windows.Forms.Button()
        Me.txtSQLForTargetRange = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmdTestSQLForSourceRange = New System.Windows.Forms.Button()
        Me.txtSQLForSourceRange = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.TabSetTask.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBoxTargetDB.SuspendLayout()
        Me.GroupBoxSourceDB.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.DataGridTarget, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.DataGridFieldMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabSetTask
        '
        Me.TabSetTask.Controls.Add(Me.TabPage1)
        Me.TabSetTask.Controls.Add(Me.TabPage2)
        Me.TabSetTask.Controls.Add(Me.TabPage3)
        Me.TabSetTask.Controls.Add(Me.TabPage4)
        Me.TabSetTask.Location = New System.Drawing.Point(6, 7)
        Me.TabSetTask.Name = "TabSetTask"
        Me.TabSetTask.SelectedIndex = 0
        Me.TabSetTask.Size = New System.Drawing.Size(828, 597)
        Me.TabSetTask.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblTaskID)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.lblDBPrompt)
        Me.TabPage1.Controls.Add(Me.GroupBoxTargetDB)
        Me.TabPage1.Controls.Add(Me.GroupBoxSourceDB)
        Me.TabPage1.Controls.Add(Me.txtTaskName)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(820, 571)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "1、选择源数据库、目标数据库"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lblTaskID
        '
        Me.lblTaskID.AutoSize = True
        Me.lblTaskID.Location = New System.Drawing.Point(507, 42)
        Me.lblTaskID.Name = "lblTaskID"
        Me.lblTaskID.Size = New System.Drawing.Size(0, 12)
        Me.lblTaskID.TabIndex = 14
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(441, 42)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 12)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "任务号："
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(27, 529)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(509, 12)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "说明：本程序采用 OleDbConnection (.NET) 连接数据库，请填写 OLE DB 形式的连接字符串。"
        '
        'lblDBPrompt
        '
        Me.lblDBPrompt.ForeColor = System.Drawing.Color.OrangeRed
        Me.lblDBPrompt.Location = New System.Drawing.Point(346, 13)
        Me.lblDBPrompt.Name = "lblDBPrompt"
        Me.lblDBPrompt.Size = New System.Drawing.Size(455, 22)
        Me.lblDBPrompt.TabIndex = 11
        Me.lblDBPrompt.Text = "Label1"
        Me.lblDBPrompt.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBoxTargetDB
        '
        Me.GroupBoxTargetDB.Controls.Add(Me.cmdMoreConnStr2)
        Me.GroupBoxTargetDB.Controls.Add(Me.cmdConnectTargetDB)
        Me.GroupBoxTargetDB.Controls.Add(Me.txtTargetDBConnStrSample)
        Me.GroupBoxTargetDB.Controls.Add(Me.txtTargetDBConnStr)
        Me.GroupBoxTargetDB.Controls.Add(Me.Label6)
        Me.GroupBoxTargetDB.Controls.Add(Me.Label7)
        Me.GroupBoxTargetDB.Controls.Add(Me.ComboTargetDBType)
        Me.GroupBoxTargetDB.Controls.Add(Me.Label8)
        Me.GroupBoxTargetDB.Location = New System.Drawing.Point(17, 233)
        Me.GroupBoxTargetDB.Name = "GroupBoxTargetDB"
        Me.GroupBoxTargetDB.Size = New System.Drawing.Size(784, 133)
        Me.GroupBoxTargetDB.TabIndex = 3
        Me.GroupBoxTargetDB.TabStop = False
        Me.GroupBoxTargetDB.Text = "目标数据库"
        '
        'cmdMoreConnStr2
        '
        Me.cmdMoreConnStr2.Location = New System.Drawing.Point(685, 100)
        Me.cmdMoreConnStr2.Name = "cmdMoreConnStr2"
        Me.cmdMoreConnStr2.Size = New System.Drawing.Size(89, 20)
        Me.cmdMoreConnStr2.TabIndex = 7
        Me.cmdMoreConnStr2.Text = "更多范例"
        Me.cmdMoreConnStr2.UseVisualStyleBackColor = True
        '
        'cmdConnectTargetDB
        '
        Me.cmdConnectTargetDB.Location = New System.Drawing.Point(685, 63)
        Me.cmdConnectTargetDB.Name = "cmdConnectTargetDB"
        Me.cmdConnectTargetDB.Size = New System.Drawing.Size(89, 20)
        Me.cmdConnectTargetDB.TabIndex = 6
        Me.cmdConnectTargetDB.Text = "测试连接"
        Me.cmdConnectTargetDB.UseVisualStyleBackColor = True
        '
        'txtTargetDBConnStrSample
        '
        Me.txtTargetDBConnStrSample.Location = New System.Drawing.Point(109, 99)
        Me.txtTargetDBConnStrSample.Name = "txtTargetDBConnStrSample"
        Me.txtTargetDBConnStrSample.Size = New System.Drawing.Size(561, 21)
        Me.txtTargetDBConnStrSample.TabIndex = 5
        '
        'txtTargetDBConnStr
        '
        Me.txtTargetDBConnStr.Location = New System.Drawing.Point(109, 63)
        Me.txtTargetDBConnStr.Name = "txtTargetDBConnStr"
        Me.txtTargetDBConnStr.Size = New System.Drawing.Size(561, 21)
        Me.txtTargetDBConnStr.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 102)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 12)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "连接字符串范例："
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 68)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 12)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "连接字符串(*)："
        '
        'ComboTargetDBType
        '
        Me.ComboTargetDBType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTargetDBType.FormattingEnabled = True
        Me.ComboTargetDBType.Location = New System.Drawing.Point(109, 31)
        Me.ComboTargetDBType.Name = "ComboTargetDBType"
        Me.ComboTargetDBType.Size = New System.Drawing.Size(186, 20)
        Me.ComboTargetDBType.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 34)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 12)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "数据库类型："
        '
        'GroupBoxSourceDB
        '
        Me.GroupBoxSourceDB.Controls.Add(Me.cmdMoreConnStr1)
        Me.GroupBoxSourceDB.Controls.Add(Me.cmdConnectSourceDB)
        Me.GroupBoxSourceDB.Controls.Add(Me.txtSourceDBConnStrSample)
        Me.GroupBoxSourceDB.Controls.Add(Me.txtSourceDBConnStr)
        Me.GroupBoxSourceDB.Controls.Add(Me.Label5)
        Me.GroupBoxSourceDB.Controls.Add(Me.Label4)
        Me.GroupBoxSourceDB.Controls.Add(Me.ComboSourceDBType)
        Me.GroupBoxSourceDB.Controls.Add(Me.Label3)
        Me.GroupBoxSourceDB.Location = New System.Drawing.Point(17, 76)
        Me.GroupBoxSourceDB.Name = "GroupBoxSourceDB"
        Me.GroupBoxSourceDB.Size = New System.Drawing.Size(784, 135)
        Me.GroupBoxSourceDB.TabIndex = 2
        Me.GroupBoxSourceDB.TabStop = False
        Me.GroupBoxSourceDB.Text = "源数据库"
        '
        'cmdMoreConnStr1
        '
        Me.cmdMoreConnStr1.Location = New System.Drawing.Point(685, 100)
        Me.cmdMoreConnStr1.Name = "cmdMoreConnStr1"
        Me.cmdMoreConnStr1.Size = New System.Drawing.Size(89, 20)
        Me.cmdMoreConnStr1.TabIndex = 7
        Me.cmdMoreConnStr1.Text = "更多范例"
        Me.cmdMoreConnStr1.UseVisualStyleBackColor = True
        '
        'cmdConnectSourceDB
        '
        Me.cmdConnectSourceDB.Location = New System.Drawing.Point(685, 63)
        Me.cmdConnectSourceDB.Name = "cmdConnectSourceDB"
        Me.cmdConnectSourceDB.Size = New System.Drawing.Size(89, 20)
        Me.cmdConnectSourceDB.TabIndex = 6
        Me.cmdConnectSourceDB.Text = "测试连接"
        Me.cmdConnectSourceDB.UseVisualStyleBackColor = True
        '
        'txtSourceDBConnStrSample
        '
        Me.txtSourceDBConnStrSample.Location = New System.Drawing.Point(109, 99)
        Me.txtSourceDBConnStrSample.Name = "txtSourceDBConnStrSample"
        Me.txtSourceDBConnStrSample.Size = New System.Drawing.Size(561, 21)
        Me.txtSourceDBConnStrSample.TabIndex = 5
        '
        'txtSourceDBConnStr
        '
        Me.txtSourceDBConnStr.Location = New System.Drawing.Point(109, 63)
        Me.txtSourceDBConnStr.Name = "txtSourceDBConnStr"
        Me.txtSourceDBConnStr.Size = New System.Drawing.Size(561, 21)
        Me.txtSourceDBConnStr.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 102)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 12)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "连接字符串范例："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 12)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "连接字符串(*)："
        '
        'ComboSourceDBType
        '
        Me.ComboSourceDBType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSourceDBType.FormattingEnabled = True
        Me.ComboSourceDBType.Location = New System.Drawing.Point(109, 31)
        Me.ComboSourceDBType.Name = "ComboSourceDBType"
        Me.ComboSourceDBType.Size = New System.Drawing.Size(186, 20)
        Me.ComboSourceDBType.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "数据库类型："
        '
        'txtTaskName
        '
        Me.txtTaskName.Location = New System.Drawing.Point(126, 39)
        Me.txtTaskName.MaxLength = 50
        Me.txtTaskName.Name = "txtTaskName"
        Me.txtTaskName.Size = New System.Drawing.Size(186, 21)
        Me.txtTaskName.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "任务名称(*)："
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lblTablePrompt)
        Me.TabPage2.Controls.Add(Me.DataGridTarget)
        Me.TabPage2.Controls.Add(Me.DataGridSource)
        Me.TabPage2.Controls.Add(Me.ComboTargetTable)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.ComboSourceTable)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(820, 571)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "2、选择源数据表、目标数据表"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lblTablePrompt
        '
        Me.lblTablePrompt.ForeColor = System.Drawing.Color.OrangeRed
        Me.lblTablePrompt.Location = New System.Drawing.Point(347, 13)
        Me.lblTablePrompt.Name = "lblTablePrompt"
        Me.lblTablePrompt.Size = New System.Drawing.Size(446, 22)
        Me.lblTablePrompt.TabIndex = 10
        Me.lblTablePrompt.Text = "Label1"
        Me.lblTablePrompt.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DataGridTarget
        '
        Me.DataGridTarget.AllowUserToAddRows = False
        Me.DataGridTarget.AllowUserToDeleteRows = False
        Me.DataGridTarget.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridTarget.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridTarget.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridTarget.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridTarget.Location = New System.Drawing.Point(17, 336)
        Me.DataGridTarget.Name = "DataGridTarget"
        Me.DataGridTarget.RowHeadersVisible = False
        Me.DataGridTarget.RowTemplate.Height = 23
        Me.DataGridTarget.Size = New System.Drawing.Size(787, 229)
        Me.DataGridTarget.TabIndex = 9
        '
        'DataGridSource
        '
        Me.DataGridSource.AllowUserToAddRows = False
        Me.DataGridSource.AllowUserToDeleteRows = False
        Me.DataGridSource.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridSource.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridSource.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridSource.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridSource.Location = New System.Drawing.Point(17, 64)
        Me.DataGridSource.Name = "DataGridSource"
        Me.DataGridSource.RowHeadersVisible = False
        Me.DataGridSource.RowTemplate.Height = 23
        Me.DataGridSource.Size = New System.Drawing.Size(787, 229)
        Me.DataGridSource.TabIndex = 8
        '
        'ComboTargetTable
        '
        Me.ComboTargetTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTargetTable.FormattingEnabled = True
        Me.ComboTargetTable.Location = New System.Drawing.Point(105, 311)
        Me.ComboTargetTable.Name = "ComboTargetTable"
        Me.ComboTargetTable.Size = New System.Drawing.Size(186, 20)
        Me.ComboTargetTable.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(15, 314)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(95, 12)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "目标数据表(*)："
        '
        'ComboSourceTable
        '
        Me.ComboSourceTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSourceTable.FormattingEnabled = True
        Me.ComboSourceTable.Location = New System.Drawing.Point(105, 39)
        Me.ComboSourceTable.Name = "ComboSourceTable"
        Me.ComboSourceTable.Size = New System.Drawing.Size(186, 20)
        Me.ComboSourceTable.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(15, 42)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 12)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "源数据表(*)："
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label12)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.Label1)
        Me.TabPage3.Controls.Add(Me.DataGridFieldMap)
        Me.TabPage3.Controls.Add(Me.lblFieldPrompt)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(820, 571)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "3、选择字段对应关系"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(353, 42)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(23, 12)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "-->"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(531, 42)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(71, 12)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "目标字段(*)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(188, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "源字段"
        '
        'DataGridFieldMap
        '
        Me.DataGridFieldMap.AllowUserToAddRows = False
        Me.DataGridFieldMap.AllowUserToDeleteRows = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridFieldMap.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridFieldMap.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridFieldMap.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Source_COLUMN_NAME, Me.Source_DATA_TYPE, Me.Source_IS_NULLABLE, Me.Source_CHARACTER_MAXIMUM_LENGTH, Me.Target_COLUMN_NAME, Me.Target_DATA_TYPE, Me.Target_IS_NULLABLE, Me.Target_CHARACTER_MAXIMUM_LENGTH, Me.Source_PrimaryKey})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridFieldMap.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridFieldMap.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.DataGridFieldMap.Location = New System.Drawing.Point(15, 63)
        Me.DataGridFieldMap.Name = "DataGridFieldMap"
        Me.DataGridFieldMap.RowHeadersVisible = False
        Me.DataGridFieldMap.RowTemplate.Height = 23
        Me.DataGridFieldMap.Size = New System.Drawing.Size(789, 500)
        Me.DataGridFieldMap.TabIndex = 12
        '
        'Source_COLUMN_NAME
        '
        Me.Source_COLUMN_NAME.HeaderText = "字段名称"
        Me.Source_COLUMN_NAME.Name = "Source_COLUMN_NAME"
        Me.Source_COLUMN_NAME.ReadOnly = True
        '
        'Source_DATA_TYPE
        '
        Me.Source_DATA_TYPE.HeaderText = "数据类型"
        Me.Source_DATA_TYPE.Name = "Source_DATA_TYPE"
        Me.Source_DATA_TYPE.ReadOnly = True
        '
        'Source_IS_NULLABLE
        '
        Me.Source_IS_NULLABLE.HeaderText = "允许空"
        Me.Source_IS_NULLABLE.Name = "Source_IS_NULLABLE"
        Me.Source_IS_NULLABLE.ReadOnly = True
        Me.Source_IS_NULLABLE.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'Source_CHARACTER_MAXIMUM_LENGTH
        '
        Me.Source_CHARACTER_MAXIMUM_LENGTH.HeaderText = "最大长度"
        Me.Source_CHARACTER_MAXIMUM_LENGTH.Name = "Source_CHARACTER_MAXIMUM_LENGTH"
        Me.Source_CHARACTER_MAXIMUM_LENGTH.ReadOnly = True
        Me.Source_CHARACTER_MAXIMUM_LENGTH.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Target_COLUMN_NAME
        '
        Me.Target_COLUMN_NAME.HeaderText = "字段名称"
        Me.Target_COLUMN_NAME.Name = "Target_COLUMN_NAME"
        Me.Target_COLUMN_NAME.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Target_DATA_TYPE
        '
        Me.Target_DATA_TYPE.HeaderText = "数据类型"
        Me.Target_DATA_TYPE.Name = "Target_DATA_TYPE"
        Me.Target_DATA_TYPE.ReadOnly = True
        '
        'Target_IS_NULLABLE
        '
        Me.Target_IS_NULLABLE.HeaderText = "允许空"
        Me.Target_IS_NULLABLE.Name = "Target_IS_NULLABLE"
        Me.Target_IS_NULLABLE.ReadOnly = True
        Me.Target_IS_NULLABLE.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'Target_CHARACTER_MAXIMUM_LENGTH
        '
        Me.Target_CHARACTER_MAXIMUM_LENGTH.HeaderText = "最大长度"
        Me.Target_CHARACTER_MAXIMUM_LENGTH.Name = "Target_CHARACTER_MAXIMUM_LENGTH"
        Me.Target_CHARACTER_MAXIMUM_LENGTH.ReadOnly = True
        Me.Target_CHARACTER_MAXIMUM_LENGTH.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Source_PrimaryKey
        '
        Me.Source_PrimaryKey.HeaderText = "主键字段"
        Me.Source_PrimaryKey.Name = "Source_PrimaryKey"
        Me.Source_PrimaryKey.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'lblFieldPrompt
        '
        Me.lblFieldPrompt.ForeColor = System.Drawing.Color.OrangeRed
        Me.lblFieldPrompt.Location = New System.Drawing.Point(339, 13)
        Me.lblFieldPrompt.Name = "lblFieldPrompt"
        Me.lblFieldPrompt.Size = New System.Drawing.Size(454, 22)
        Me.lblFieldPrompt.TabIndex = 11
        Me.lblFieldPrompt.Text = "Label1"
        Me.lblFieldPrompt.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label20)
        Me.TabPage4.Controls.Add(Me.Label19)
        Me.TabPage4.Controls.Add(Me.GroupBox4)
        Me.TabPage4.Controls.Add(Me.GroupBox3)
        Me.TabPage4.Controls.Add(Me.GroupBox2)
        Me.TabPage4.Controls.Add(Me.lblOtherPrompt)
        Me.TabPage4.Controls.Add(Me.GroupBox1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(820, 571)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "4、选择同步方式及频度"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(25, 134)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(83, 12)
        Me.Label20.TabIndex = 34
        Me.Label20.Text = "执行频度(*)："
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(25, 62)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(83, 12)
        Me.Label19.TabIndex = 33
        Me.Label19.Text = "同步方式(*)："
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cmdTestSQLForUpdateTarget)
        Me.GroupBox4.Controls.Add(Me.cmdTestSQLForUpdateSource)
        Me.GroupBox4.Controls.Add(Me.txtSQLForUpdateTarget)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.txtSQLForUpdateSource)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Location = New System.Drawing.Point(19, 396)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(786, 169)
        Me.GroupBox4.TabIndex = 32
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "同步后处理（可填写 Update 语句，每次同步后自动执行）："
        '
        'cmdTestSQLForUpdateTarget
        '
        Me.cmdTestSQLForUpdateTarget.Location = New System.Drawing.Point(681, 125)
        Me.cmdTestSQLForUpdateTarget.Name = "cmdTestSQLForUpdateTarget"
        Me.cmdTestSQLForUpdateTarget.Size = New System.Drawing.Size(96, 20)
        Me.cmdTestSQLForUpdateTarget.TabIndex = 37
        Me.cmdTestSQLForUpdateTarget.Text = "测试SQL语句"
        Me.cmdTestSQLForUpdateTarget.UseVisualStyleBackColor = True
        '
        'cmdTestSQLForUpdateSource
        '
        Me.cmdTestSQLForUpdateSource.Location = New System.Drawing.Point(681, 54)
        Me.cmdTestSQLForUpdateSource.Name = "cmdTestSQLForUpdateSource"
        Me.cmdTestSQLForUpdateSource.Size = New System.Drawing.Size(96, 20)
        Me.cmdTestSQLForUpdateSource.TabIndex = 36
        Me.cmdTestSQLForUpdateSource.Text = "测试SQL语句"
        Me.cmdTestSQLForUpdateSource.UseVisualStyleBackColor = True
        '
        'txtSQLForUpdateTarget
        '
        Me.txtSQLForUpdateTarget.Location = New System.Drawing.Point(127, 106)
        Me.txtSQLForUpdateTarget.Multiline = True
        Me.txtSQLForUpdateTarget.Name = "txtSQLForUpdateTarget"
        Me.txtSQLForUpdateTarget.Size = New System.Drawing.Size(545, 54)
        Me.txtSQLForUpdateTarget.TabIndex = 35
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(8, 125)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(113, 12)
        Me.Label17.TabIndex = 34
        Me.Label17.Text = "目标数据库后处理："
        '
        'txtSQLForUpdateSource
        '
        Me.txtSQLForUpdateSource.Location = New System.Drawing.Point(127, 34)
        Me.txtSQLForUpdateSource.Multiline = True
        Me.txtSQLForUpdateSource.Name = "txtSQLForUpdateSource"
        Me.txtSQLForUpdateSource.Size = New System.Drawing.Size(545, 54)
        Me.txtSQLForUpdateSource.TabIndex = 33
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(8, 54)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(101, 12)
        Me.Label16.TabIndex = 32
        Me.Label16.Text = "源数据库后处理："
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ComboIntervalUnit)
        Me.GroupBox3.Controls.Add(Me.txtSyncInterval)
        Me.GroupBox3.Controls.Add(Me.RadioSyncRepeat)
        Me.GroupBox3.Controls.Add(Me.RadioSyncOnceOnly)
        Me.GroupBox3.Location = New System.Drawing.Point(146, 114)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(657, 47)
        Me.GroupBox3.TabIndex = 24
        Me.GroupBox3.TabStop = False
        '
        'ComboIntervalUnit
        '
        Me.ComboIntervalUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboIntervalUnit.FormattingEnabled = True
        Me.ComboIntervalUnit.Items.AddRange(New Object() {"秒钟", "分钟", "小时", "日", "周", "个月"})
        Me.ComboIntervalUnit.Location = New System.Drawing.Point(494, 17)
        Me.ComboIntervalUnit.Name = "ComboIntervalUnit"
        Me.ComboIntervalUnit.Size = New System.Drawing.Size(51, 20)
        Me.ComboIntervalUnit.TabIndex = 16
        '
        'txtSyncInterval
        '
        Me.txtSyncInterval.Location = New System.Drawing.Point(442, 17)
        Me.txtSyncInterval.MaxLength = 4
        Me.txtSyncInterval.Name = "txtSyncInterval"
        Me.txtSyncInterval.Size = New System.Drawing.Size(47, 21)
        Me.txtSyncInterval.TabIndex = 15
        '
        'RadioSyncRepeat
        '
        Me.RadioSyncRepeat.Location = New System.Drawing.Point(217, 15)
        Me.RadioSyncRepeat.Name = "RadioSyncRepeat"
        Me.RadioSyncRepeat.Size = New System.Drawing.Size(230, 22)
        Me.RadioSyncRepeat.TabIndex = 14
        Me.RadioSyncRepeat.Text = "手动，然后自动重复执行，时间间隔："
        Me.RadioSyncRepeat.UseVisualStyleBackColor = True
        '
        'RadioSyncOnceOnly
        '
        Me.RadioSyncOnceOnly.AutoSize = True
        Me.RadioSyncOnceOnly.Location = New System.Drawing.Point(8, 18)
        Me.RadioSyncOnceOnly.Name = "RadioSyncOnceOnly"
        Me.RadioSyncOnceOnly.Size = New System.Drawing.Size(131, 16)
        Me.RadioSyncOnceOnly.TabIndex = 13
        Me.RadioSyncOnceOnly.Text = "手动点击""开始""执行"
        Me.RadioSyncOnceOnly.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkSyncUpdate)
        Me.GroupBox2.Controls.Add(Me.chkSyncDelete)
        Me.GroupBox2.Controls.Add(Me.chkSyncInsert)
        Me.GroupBox2.Controls.Add(Me.RadioSyncDifference)
        Me.GroupBox2.Controls.Add(Me.RadioCopyAndInsert)
        Me.GroupBox2.Location = New System.Drawing.Point(146, 42)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(657, 47)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        '
        'chkSyncUpdate
        '
        Me.chkSyncUpdate.AutoSize = True
        Me.chkSyncUpdate.Location = New System.Drawing.Point(551, 17)
        Me.chkSyncUpdate.Name = "chkSyncUpdate"
        Me.chkSyncUpdate.Size = New System.Drawing.Size(108, 16)
        Me.chkSyncUpdate.TabIndex = 25
        Me.chkSyncUpdate.Text = "修改（Update）"
        Me.chkSyncUpdate.UseVisualStyleBackColor = True
        '
        'chkSyncDelete
        '
        Me.chkSyncDelete.AutoSize = True
        Me.chkSyncDelete.Location = New System.Drawing.Point(443, 18)
        Me.chkSyncDelete.Name = "chkSyncDelete"
        Me.chkSyncDelete.Size = New System.Drawing.Size(108, 16)
        Me.chkSyncDelete.TabIndex = 24
        Me.chkSyncDelete.Text = "删除（Delete）"
        Me.chkSyncDelete.UseVisualStyleBackColor = True
        '
        'chkSyncInsert
        '
        Me.chkSyncInsert.AutoSize = True
        Me.chkSyncInsert.Location = New System.Drawing.Point(335, 18)
        Me.chkSyncInsert.Name = "chkSyncInsert"
        Me.chkSyncInsert.Size = New System.Drawing.Size(108, 16)
        Me.chkSyncInsert.TabIndex = 23
        Me.chkSyncInsert.Text = "新增（Insert）"
        Me.chkSyncInsert.UseVisualStyleBackColor = True
        '
        'RadioSyncDifference
        '
        Me.RadioSyncDifference.Location = New System.Drawing.Point(217, 16)
        Me.RadioSyncDifference.Name = "RadioSyncDifference"
        Me.RadioSyncDifference.Size = New System.Drawing.Size(121, 20)
        Me.RadioSyncDifference.TabIndex = 12
        Me.RadioSyncDifference.TabStop = True
        Me.RadioSyncDifference.Text = "仅同步增量数据："
        Me.RadioSyncDifference.UseVisualStyleBackColor = True
        '
        'RadioCopyAndInsert
        '
        Me.RadioCopyAndInsert.AutoSize = True
        Me.RadioCopyAndInsert.Location = New System.Drawing.Point(10, 19)
        Me.RadioCopyAndInsert.Name = "RadioCopyAndInsert"
        Me.RadioCopyAndInsert.Size = New System.Drawing.Size(179, 16)
        Me.RadioCopyAndInsert.TabIndex = 11
        Me.RadioCopyAndInsert.TabStop = True
        Me.RadioCopyAndInsert.Text = "全部新增（Insert）至目标表"
        Me.RadioCopyAndInsert.UseVisualStyleBackColor = True
        '
        'lblOtherPrompt
        '
        Me.lblOtherPrompt.ForeColor = System.Drawing.Color.OrangeRed
        Me.lblOtherPrompt.Location = New System.Drawing.Point(279, 13)
        Me.lblOtherPrompt.Name = "lblOtherPrompt"
        Me.lblOtherPrompt.Size = New System.Drawing.Size(524, 18)
        Me.lblOtherPrompt.TabIndex = 18
        Me.lblOtherPrompt.Text = "Label1"
        Me.lblOtherPrompt.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdTestSQLForTargetRange)
        Me.GroupBox1.Controls.Add(Me.txtSQLForTargetRange)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.cmdTestSQLForSourceRange)
        Me.GroupBox1.Controls.Add(Me.txtSQLForSourceRange)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Location = New System.Drawing.Point(19, 197)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(786, 167)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "同步范围（可填写 Select 语句，限定参与同步的数据范围）："
        '
        'cmdTestSQLForTargetRange
        '
        Me.cmdTestSQLForTargetRange.Location = New System.Drawing.Point(681, 118)
        Me.cmdTestSQLForTargetRange.Name = "cmdTestSQLForTargetRange"
        Me.cmdTestSQLForTargetRange.Size = New System.Drawing.Size(96, 20)
        Me.cmdTestSQLForTargetRange.TabIndex = 26
        Me.cmdTestSQLForTargetRange.Text = "测试SQL语句"
        Me.cmdTestSQLForTargetRange.UseVisualStyleBackColor = True
        '
        'txtSQLForTargetRange
        '
        Me.txtSQLForTargetRange.Location = New System.Drawing.Point(127, 104)
        Me.txtSQLForTargetRange.Multiline = True
        Me.txtSQLForTargetRange.Name = "txtSQLForTargetRange"
        Me.txtSQLForTargetRange.Size = New System.Drawing.Size(545, 54)
        Me.txtSQLForTargetRange.TabIndex = 25
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(8, 122)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(113, 12)
        Me.Label18.TabIndex = 24
        Me.Label18.Text = "目标数据范围限定："
        '
        'cmdTestSQLForSourceRange
        '
        Me.cmdTestSQLForSourceRange.Location = New System.Drawing.Point(681, 52)
        Me.cmdTestSQLForSourceRange.Name = "cmdTestSQLForSourceRange"
        Me.cmdTestSQLForSourceRange.Size = New System.Drawing.Size(96, 20)
        Me.cmdTestSQLForSourceRange.TabIndex = 23
        Me.cmdTestSQLForSourceRange.Text = "测试SQL语句"
        Me.cmdTestSQLForSourceRange.UseVisualStyleBackColor = True
        '
        'txtSQLForSourceRange
        '
        Me.txtSQLForSourceRange.Location = New System.Drawing.Point(127, 34)
        Me.txtSQLForSourceRange.Multiline = True
        Me.txtSQLForSourceRange.Name = "txtSQLForSourceRange"
        Me.txtSQLForSourceRange.Size = New System.Drawing.Size(545, 54)
        Me.txtSQLForSourceRange.TabIndex = 18
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(8, 52)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(101, 12)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "源数据范围限定："
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(257, 618)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(77, 21)
        Me.cmdSave.TabIndex = 1
        Me.cmdSave.Text = "确定"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(501, 618)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(77, 21)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "取消"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmSetTask
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(837, 660)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.TabSetTask)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetTask"
        Me.ShowInTaskbar = False
        Me.Text = "DBSync 任务设置"
        Me.TabSetTask.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBoxTargetDB.ResumeLayout(False)
        Me.GroupBoxTargetDB.PerformLayout()
        Me.GroupBoxSourceDB.ResumeLayout(False)
        Me.GroupBoxSourceDB.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.DataGridTarget, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.DataGridFieldMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabSetTask As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxSourceDB As System.Windows.Forms.GroupBox
    Friend WithEvents ComboSourceDBType As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtTaskName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxTargetDB As System.Windows.Forms.GroupBox
    Friend WithEvents cmdMoreConnStr2 As System.Windows.Forms.Button
    Friend WithEvents cmdConnectTargetDB As System.Windows.Forms.Button
    Friend WithEvents txtTargetDBConnStrSample As System.Windows.Forms.TextBox
    Friend WithEvents txtTargetDBConnStr As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboTargetDBType As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdMoreConnStr1 As System.Windows.Forms.Button
    Friend WithEvents cmdConnectSourceDB As System.Windows.Forms.Button
    Friend WithEvents txtSourceDBConnStrSample As System.Windows.Forms.TextBox
    Friend WithEvents txtSourceDBConnStr As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboTargetTable As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ComboSourceTable As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents DataGridSource As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridTarget As System.Windows.Forms.DataGridView
    Friend WithEvents lblTablePrompt As System.Windows.Forms.Label
    Friend WithEvents lblDBPrompt As System.Windows.Forms.Label
    Friend WithEvents lblFieldPrompt As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents DataGridFieldMap As System.Windows.Forms.DataGridView
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSQLForSourceRange As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblOtherPrompt As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioSyncDifference As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCopyAndInsert As System.Windows.Forms.RadioButton
    Friend WithEvents chkSyncUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents chkSyncDelete As System.Windows.Forms.CheckBox
    Friend WithEvents chkSyncInsert As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSyncInterval As System.Windows.Forms.TextBox
    Friend WithEvents RadioSyncRepeat As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSyncOnceOnly As System.Windows.Forms.RadioButton
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Source_COLUMN_NAME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Source_DATA_TYPE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Source_IS_NULLABLE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Source_CHARACTER_MAXIMUM_LENGTH As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Target_COLUMN_NAME As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Target_DATA_TYPE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Target_IS_NULLABLE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Target_CHARACTER_MAXIMUM_LENGTH As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Source_PrimaryKey As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ComboIntervalUnit As System.Windows.Forms.ComboBox
    Friend WithEvents cmdTestSQLForSourceRange As System.Windows.Forms.Button
    Friend WithEvents lblTaskID As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdTestSQLForUpdateTarget As System.Windows.Forms.Button
    Friend WithEvents cmdTestSQLForUpdateSource As System.Windows.Forms.Button
    Friend WithEvents txtSQLForUpdateTarget As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtSQLForUpdateSource As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmdTestSQLForTargetRange As System.Windows.Forms.Button
    Friend WithEvents txtSQLForTargetRange As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
End Class
