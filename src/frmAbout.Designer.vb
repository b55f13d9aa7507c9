<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
        Me.Label13 = New System.Windows.Forms.Label
        Me.lblDBSyncVersion = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblPublishDate = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.LinkLabelWebSite = New System.Windows.Forms.LinkLabel
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblTrialVersion = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(71, 28)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(65, 12)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "当前版本："
        '
        'lblDBSyncVersion
        '
        Me.lblDBSyncVersion.AutoSize = True
        Me.lblDBSyncVersion.Location = New System.Drawing.Point(151, 28)
        Me.lblDBSyncVersion.Name = "lblDBSyncVersion"
        Me.lblDBSyncVersion.Size = New System.Drawing.Size(29, 12)
        Me.lblDBSyncVersion.TabIndex = 19
        Me.lblDBSyncVersion.Text = "V7.2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(71, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "服务支持："
        '
        'lblPublishDate
        '
        Me.lblPublishDate.AutoSize = True
        Me.lblPublishDate.Location = New System.Drawing.Point(151, 62)
        Me.lblPublishDate.Name = "lblPublishDate"
        Me.lblPublishDate.Size = New System.Drawing.Size(185, 12)
        Me.lblPublishDate.TabIndex = 21
        Me.lblPublishDate.Text = "Tel：4000000000，QQ：100000000"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(33, 97)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 12)
        Me.Label2.TabIndex = 22
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(71, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "官方网址："
        '
        'LinkLabelWebSite
        '
        Me.LinkLabelWebSite.AutoSize = True
        Me.LinkLabelWebSite.Location = New System.Drawing.Point(151, 96)
        Me.LinkLabelWebSite.Name = "LinkLabelWebSite"
        Me.LinkLabelWebSite.Size = New System.Drawing.Size(185, 12)
        Me.LinkLabelWebSite.TabIndex = 24
        Me.LinkLabelWebSite.TabStop = True
        Me.LinkLabelWebSite.Text = "www.vendor.example/dbsync.htm"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(107, 187)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(191, 12)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "示例软件公司 Copyright (C) 2018"
        '
        'lblTrialVersion
        '
        Me.lblTrialVersion.AutoSize = True
        Me.lblTrialVersion.Location = New System.Drawing.Point(186, 28)
        Me.lblTrialVersion.Name = "lblTrialVersion"
        Me.lblTrialVersion.Size = New System.Drawing.Size(41, 12)
        Me.lblTrialVersion.TabIndex = 26
        Me.lblTrialVersion.Text = "共享版"
        '
        'frmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(419, 331)
        Me.Controls.Add(Me.lblTrialVersion)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LinkLabelWebSite)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblPublishDate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblDBSyncVersion)
        Me.Controls.Add(Me.Label13)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        Me.Text = "关于 DBSync"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblDBSyncVersion As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPublishDate As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LinkLabelWebSite As System.Windows.Forms.LinkLabel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblTrialVersion As System.Windows.Forms.Label
End Class
