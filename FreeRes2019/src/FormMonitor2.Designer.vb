<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormMonitor2
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMonitor2))
        Me.flpOrderDetalis = New System.Windows.Forms.FlowLayoutPanel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.flpDesk = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'flpOrderDetalis
        '
        Me.flpOrderDetalis.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpOrderDetalis.AutoScroll = True
        Me.flpOrderDetalis.BackColor = System.Drawing.Color.Snow
        Me.flpOrderDetalis.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flpOrderDetalis.Location = New System.Drawing.Point(0, 0)
        Me.flpOrderDetalis.Name = "flpOrderDetalis"
        Me.flpOrderDetalis.Size = New System.Drawing.Size(522, 559)
        Me.flpOrderDetalis.TabIndex = 11
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'flpDesk
        '
        Me.flpDesk.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpDesk.AutoScroll = True
        Me.flpDesk.BackColor = System.Drawing.Color.White
        Me.flpDesk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.flpDesk.Location = New System.Drawing.Point(538, 12)
        Me.flpDesk.Name = "flpDesk"
        Me.flpDesk.Size = New System.Drawing.Size(467, 535)
        Me.flpDesk.TabIndex = 12
        '
        'FormMonitor2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1017, 559)
        Me.Controls.Add(Me.flpDesk)
        Me.Controls.Add(Me.flpOrderDetalis)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormMonitor2"
        Me.Text = "传菜显示器"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents flpOrderDetalis As FlowLayoutPanel
    Friend WithEvents Timer1 As Timer
    Friend WithEvents flpDesk As FlowLayoutPanel
End Class
