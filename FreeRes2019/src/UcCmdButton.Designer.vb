<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcCmdButton
    Inherits System.Windows.Forms.Button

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
        Me.SuspendLayout()
        '
        'btnCMD
        '
        Me.BackColor = System.Drawing.Color.White
        Me.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "btnCMD"
        Me.Size = New System.Drawing.Size(79, 73)
        Me.Text = "中文"
        Me.UseVisualStyleBackColor = False
        Me.Name = "UcCmdButton"
        Me.Size = New System.Drawing.Size(79, 73)
        Me.ResumeLayout(False)

    End Sub
End Class
