<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewLog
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViewLog))
        Me.DataGridOperateLog = New System.Windows.Forms.DataGridView
        Me.Operation = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.OperateTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Description = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.lblOperateLog = New System.Windows.Forms.Label
        CType(Me.DataGridOperateLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridOperateLog
        '
        Me.DataGridOperateLog.AllowUserToAddRows = False
        Me.DataGridOperateLog.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridOperateLog.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridOperateLog.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridOperateLog.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Operation, Me.OperateTime, Me.Description})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridOperateLog.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridOperateLog.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.DataGridOperateLog.Location = New System.Drawing.Point(12, 52)
        Me.DataGridOperateLog.Name = "DataGridOperateLog"
        Me.DataGridOperateLog.RowHeadersVisible = False
        Me.DataGridOperateLog.RowTemplate.Height = 23
        Me.DataGridOperateLog.Size = New System.Drawing.Size(813, 597)
        Me.DataGridOperateLog.TabIndex = 13
        '
        'Operation
        '
        Me.Operation.DataPropertyName = "Operation"
        Me.Operation.HeaderText = "操作类型"
        Me.Operation.Name = "Operation"
        Me.Operation.ReadOnly = True
        Me.Operation.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'OperateTime
        '
        Me.OperateTime.DataPropertyName = "OperateTime"
        DataGridViewCellStyle3.Format = "G"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.OperateTime.DefaultCellStyle = DataGridViewCellStyle3
        Me.OperateTime.HeaderText = "操作时间"
        Me.OperateTime.Name = "OperateTime"
        Me.OperateTime.ReadOnly = True
        Me.OperateTime.Width = 200
        '
        'Description
        '
        Me.Description.DataPropertyName = "Description"
        Me.Description.HeaderText = "说明"
        Me.Description.Name = "Description"
        Me.Description.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Description.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Description.Width = 493
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.Location = New System.Drawing.Point(772, 25)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(53, 21)
        Me.cmdDelete.TabIndex = 17
        Me.cmdDelete.Text = "删除"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'lblOperateLog
        '
        Me.lblOperateLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOperateLog.AutoSize = True
        Me.lblOperateLog.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblOperateLog.Location = New System.Drawing.Point(368, 9)
        Me.lblOperateLog.Name = "lblOperateLog"
        Me.lblOperateLog.Size = New System.Drawing.Size(77, 12)
        Me.lblOperateLog.TabIndex = 18
        Me.lblOperateLog.Text = "任务操作日志"
        '
        'frmViewLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(837, 660)
        Me.Controls.Add(Me.lblOperateLog)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.DataGridOperateLog)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmViewLog"
        Me.ShowInTaskbar = False
        Me.Text = "DBSync 任务操作日志"
        CType(Me.DataGridOperateLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridOperateLog As System.Windows.Forms.DataGridView
    Friend WithEvents Operation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OperateTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Description As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents lblOperateLog As System.Windows.Forms.Label
End Class
