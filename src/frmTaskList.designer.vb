<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaskList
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTaskList))
        Me.DataGridTaskList = New System.Windows.Forms.DataGridView()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.lblTaskList = New System.Windows.Forms.Label()
        Me.timerScanTaskRunInfo = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkTask = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TaskID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TaskName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Compare = New DBSync.DataGridViewDisableButtonColumn()
        Me.StartSync = New DBSync.DataGridViewDisableButtonColumn()
        Me.StopSync = New DBSync.DataGridViewDisableButtonColumn()
        Me.StatusDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StartTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StopTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NextStartTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ViewLog = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ModifyTask = New DBSync.DataGridViewDisableButtonColumn()
        CType(Me.DataGridTaskList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridTaskList
        '
        Me.DataGridTaskList.AllowUserToAddRows = False
        Me.DataGridTaskList.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridTaskList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridTaskList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridTaskList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.chkTask, Me.TaskID, Me.TaskName, Me.Compare, Me.StartSync, Me.StopSync, Me.StatusDesc, Me.StartTime, Me.StopTime, Me.NextStartTime, Me.ViewLog, Me.ModifyTask})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridTaskList.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridTaskList.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.DataGridTaskList.Location = New System.Drawing.Point(12, 52)
        Me.DataGridTaskList.Name = "DataGridTaskList"
        Me.DataGridTaskList.RowHeadersVisible = False
        Me.DataGridTaskList.RowTemplate.Height = 23
        Me.DataGridTaskList.Size = New System.Drawing.Size(1078, 698)
        Me.DataGridTaskList.TabIndex = 13
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.Location = New System.Drawing.Point(1037, 25)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(53, 21)
        Me.cmdDelete.TabIndex = 15
        Me.cmdDelete.Text = "删除"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdAdd
        '
        Me.cmdAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAdd.Location = New System.Drawing.Point(977, 25)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(53, 21)
        Me.cmdAdd.TabIndex = 16
        Me.cmdAdd.Text = "新增"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'lblTaskList
        '
        Me.lblTaskList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTaskList.AutoSize = True
        Me.lblTaskList.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblTaskList.Location = New System.Drawing.Point(523, 30)
        Me.lblTaskList.Name = "lblTaskList"
        Me.lblTaskList.Size = New System.Drawing.Size(77, 12)
        Me.lblTaskList.TabIndex = 17
        Me.lblTaskList.Text = "同步任务列表"
        '
        'timerScanTaskRunInfo
        '
        Me.timerScanTaskRunInfo.Interval = 1000
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1102, 25)
        Me.MenuStrip1.TabIndex = 18
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QuitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(44, 21)
        Me.FileToolStripMenuItem.Text = "文件"
        '
        'QuitToolStripMenuItem
        '
        Me.QuitToolStripMenuItem.Name = "QuitToolStripMenuItem"
        Me.QuitToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.QuitToolStripMenuItem.Text = "退出"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 21)
        Me.HelpToolStripMenuItem.Text = "帮助"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.AboutToolStripMenuItem.Text = "关于"
        '
        'chkTask
        '
        Me.chkTask.HeaderText = "选择"
        Me.chkTask.Name = "chkTask"
        Me.chkTask.Width = 55
        '
        'TaskID
        '
        Me.TaskID.HeaderText = "任务号"
        Me.TaskID.Name = "TaskID"
        Me.TaskID.Width = 66
        '
        'TaskName
        '
        Me.TaskName.HeaderText = "任务名称"
        Me.TaskName.Name = "TaskName"
        Me.TaskName.ReadOnly = True
        Me.TaskName.Width = 78
        '
        'Compare
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.5!)
        Me.Compare.DefaultCellStyle = DataGridViewCellStyle2
        Me.Compare.HeaderText = "比较"
        Me.Compare.Name = "Compare"
        Me.Compare.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Compare.Text = "○"
        Me.Compare.UseColumnTextForButtonValue = True
        Me.Compare.Width = 54
        '
        'StartSync
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.StartSync.DefaultCellStyle = DataGridViewCellStyle3
        Me.StartSync.HeaderText = "同步"
        Me.StartSync.Name = "StartSync"
        Me.StartSync.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.StartSync.Text = "►"
        Me.StartSync.UseColumnTextForButtonValue = True
        Me.StartSync.Width = 54
        '
        'StopSync
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.Font = New System.Drawing.Font("宋体", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.StopSync.DefaultCellStyle = DataGridViewCellStyle5
        Me.StopSync.HeaderText = "中止"
        Me.StopSync.Name = "StopSync"
        Me.StopSync.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.StopSync.Text = "■"
        Me.StopSync.UseColumnTextForButtonValue = True
        Me.StopSync.Width = 54
        '
        'StatusDesc
        '
        Me.StatusDesc.HeaderText = "执行状态"
        Me.StatusDesc.Name = "StatusDesc"
        Me.StatusDesc.ReadOnly = True
        Me.StatusDesc.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.StatusDesc.Width = 78
        '
        'StartTime
        '
        Me.StartTime.HeaderText = "开始时间"
        Me.StartTime.Name = "StartTime"
        Me.StartTime.ReadOnly = True
        Me.StartTime.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.StartTime.Width = 59
        '
        'StopTime
        '
        Me.StopTime.HeaderText = "结束时间"
        Me.StopTime.Name = "StopTime"
        '
        'NextStartTime
        '
        Me.NextStartTime.HeaderText = "下次开始时间"
        Me.NextStartTime.Name = "NextStartTime"
        '
        'ViewLog
        '
        Me.ViewLog.HeaderText = "日志"
        Me.ViewLog.Name = "ViewLog"
        Me.ViewLog.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ViewLog.Text = "查看"
        Me.ViewLog.UseColumnTextForButtonValue = True
        Me.ViewLog.Width = 78
        '
        'ModifyTask
        '
        Me.ModifyTask.HeaderText = "设置"
        Me.ModifyTask.Name = "ModifyTask"
        Me.ModifyTask.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ModifyTask.Text = "修改"
        Me.ModifyTask.UseColumnTextForButtonValue = True
        Me.ModifyTask.Width = 59
        '
        'frmTaskList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1102, 762)
        Me.Controls.Add(Me.lblTaskList)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.DataGridTaskList)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmTaskList"
        Me.Text = "DBSync V7.2"
        CType(Me.DataGridTaskList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridTaskList As System.Windows.Forms.DataGridView
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents lblTaskList As System.Windows.Forms.Label
    Friend WithEvents timerScanTaskRunInfo As System.Windows.Forms.Timer
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkTask As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents TaskID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TaskName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Compare As DBSync.DataGridViewDisableButtonColumn
    Friend WithEvents StartSync As DBSync.DataGridViewDisableButtonColumn
    Friend WithEvents StopSync As DBSync.DataGridViewDisableButtonColumn
    Friend WithEvents StatusDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StartTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StopTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NextStartTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ViewLog As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ModifyTask As DBSync.DataGridViewDisableButtonColumn

End Class
