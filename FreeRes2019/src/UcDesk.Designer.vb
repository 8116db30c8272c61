<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcDesk
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Me.DeskName = New System.Windows.Forms.Label()
        Me.DeskStatus = New System.Windows.Forms.Label()
        Me.DeskTotal = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'DeskName
        '
        Me.DeskName.Dock = System.Windows.Forms.DockStyle.Top
        Me.DeskName.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.DeskName.Location = New System.Drawing.Point(0, 0)
        Me.DeskName.Name = "DeskName"
        Me.DeskName.Size = New System.Drawing.Size(100, 42)
        Me.DeskName.TabIndex = 2
        Me.DeskName.Text = "餐桌01"
        Me.DeskName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DeskStatus
        '
        Me.DeskStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DeskStatus.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.DeskStatus.ForeColor = System.Drawing.Color.OrangeRed
        Me.DeskStatus.Location = New System.Drawing.Point(0, 42)
        Me.DeskStatus.Name = "DeskStatus"
        Me.DeskStatus.Size = New System.Drawing.Size(100, 28)
        Me.DeskStatus.TabIndex = 3
        Me.DeskStatus.Text = "服务中"
        Me.DeskStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DeskTotal
        '
        Me.DeskTotal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DeskTotal.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DeskTotal.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.DeskTotal.Location = New System.Drawing.Point(0, 70)
        Me.DeskTotal.Name = "DeskTotal"
        Me.DeskTotal.Size = New System.Drawing.Size(100, 30)
        Me.DeskTotal.TabIndex = 6
        Me.DeskTotal.Text = "3.99"
        Me.DeskTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UcDesk
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.DeskStatus)
        Me.Controls.Add(Me.DeskName)
        Me.Controls.Add(Me.DeskTotal)
        Me.Name = "UcDesk"
        Me.Size = New System.Drawing.Size(100, 100)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DeskName As Label
    Friend WithEvents DeskStatus As Label
    Friend WithEvents DeskTotal As Label
End Class
