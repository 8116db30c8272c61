<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UcStatus
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.自动启动打印服务器ToolStripMenuItem = New System.Windows.Forms.CheckBox()
        Me.ToolStrip服务状态 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        '自动启动打印服务器ToolStripMenuItem
        '
        Me.自动启动打印服务器ToolStripMenuItem.Checked = My.MySettings.Default.AutoStartPrintServer
        Me.自动启动打印服务器ToolStripMenuItem.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "AutoStartPrintServer", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.自动启动打印服务器ToolStripMenuItem.Dock = System.Windows.Forms.DockStyle.Top
        Me.自动启动打印服务器ToolStripMenuItem.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.自动启动打印服务器ToolStripMenuItem.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.自动启动打印服务器ToolStripMenuItem.Location = New System.Drawing.Point(0, 44)
        Me.自动启动打印服务器ToolStripMenuItem.Name = "自动启动打印服务器ToolStripMenuItem"
        Me.自动启动打印服务器ToolStripMenuItem.Padding = New System.Windows.Forms.Padding(6, 1, 1, 1)
        Me.自动启动打印服务器ToolStripMenuItem.Size = New System.Drawing.Size(72, 30)
        Me.自动启动打印服务器ToolStripMenuItem.TabIndex = 83
        Me.自动启动打印服务器ToolStripMenuItem.Text = "Auto"
        Me.自动启动打印服务器ToolStripMenuItem.UseVisualStyleBackColor = True
        '
        'ToolStrip服务状态
        '
        Me.ToolStrip服务状态.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolStrip服务状态.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ToolStrip服务状态.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip服务状态.Name = "ToolStrip服务状态"
        Me.ToolStrip服务状态.Padding = New System.Windows.Forms.Padding(1)
        Me.ToolStrip服务状态.Size = New System.Drawing.Size(72, 44)
        Me.ToolStrip服务状态.TabIndex = 84
        Me.ToolStrip服务状态.Text = "状态"
        Me.ToolStrip服务状态.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UcStatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.自动启动打印服务器ToolStripMenuItem)
        Me.Controls.Add(Me.ToolStrip服务状态)
        Me.Name = "UcStatus"
        Me.Size = New System.Drawing.Size(72, 72)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents 自动启动打印服务器ToolStripMenuItem As CheckBox
    Friend WithEvents ToolStrip服务状态 As Label
End Class
