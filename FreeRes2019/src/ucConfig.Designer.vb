<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcConfig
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
    '可以使用 Windows 窗体设计器修改它。它可能不会被代码编辑器修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.kevalue = New System.Windows.Forms.TextBox()
        Me.Descr = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'kevalue
        '
        Me.kevalue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.kevalue.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.kevalue.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.kevalue.Location = New System.Drawing.Point(147, 14)
        Me.kevalue.Name = "kevalue"
        Me.kevalue.Size = New System.Drawing.Size(312, 19)
        Me.kevalue.TabIndex = 15
        '
        'Descr
        '
        Me.Descr.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Descr.ForeColor = System.Drawing.Color.Black
        Me.Descr.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Descr.Location = New System.Drawing.Point(5, 0)
        Me.Descr.Name = "Descr"
        Me.Descr.Size = New System.Drawing.Size(138, 48)
        Me.Descr.TabIndex = 19
        Me.Descr.Text = "Descr"
        Me.Descr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.CheckBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBox1.Location = New System.Drawing.Point(149, 16)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox1.TabIndex = 23
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'UcConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.kevalue)
        Me.Controls.Add(Me.Descr)
        Me.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Name = "UcConfig"
        Me.Size = New System.Drawing.Size(470, 48)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents kevalue As TextBox
    Friend WithEvents Descr As Label
    Friend WithEvents CheckBox1 As CheckBox
End Class
