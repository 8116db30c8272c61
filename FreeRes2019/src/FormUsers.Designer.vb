<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormUsers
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

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormUsers))
        Me.TlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.UcCmdButtonClose = New FreeRes2019.UcCmdButton()
        Me.UcCmdButtonAdd = New FreeRes2019.UcCmdButton()
        Me.UcCmdButtonDel = New FreeRes2019.UcCmdButton()
        Me.TlpMain.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TlpMain
        '
        Me.TlpMain.ColumnCount = 1
        Me.TlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 62.6615!))
        Me.TlpMain.Controls.Add(Me.FlowLayoutPanel1, 0, 1)
        Me.TlpMain.Location = New System.Drawing.Point(12, 12)
        Me.TlpMain.Name = "TlpMain"
        Me.TlpMain.RowCount = 2
        Me.TlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 81.17409!))
        Me.TlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 18.82591!))
        Me.TlpMain.Size = New System.Drawing.Size(774, 494)
        Me.TlpMain.TabIndex = 0
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.UcCmdButtonClose)
        Me.FlowLayoutPanel1.Controls.Add(Me.UcCmdButtonAdd)
        Me.FlowLayoutPanel1.Controls.Add(Me.UcCmdButtonDel)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 404)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(768, 87)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'UcCmdButtonClose
        '
        Me.UcCmdButtonClose.BackColor = System.Drawing.Color.White
        Me.UcCmdButtonClose.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcCmdButtonClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UcCmdButtonClose.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.UcCmdButtonClose.ForeColor = System.Drawing.Color.Black
        Me.UcCmdButtonClose.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UcCmdButtonClose.Location = New System.Drawing.Point(686, 3)
        Me.UcCmdButtonClose.Name = "UcCmdButtonClose"
        Me.UcCmdButtonClose.Size = New System.Drawing.Size(79, 73)
        Me.UcCmdButtonClose.TabIndex = 78
        Me.UcCmdButtonClose.Text = "关闭"
        Me.UcCmdButtonClose.UseVisualStyleBackColor = False
        '
        'UcCmdButtonAdd
        '
        Me.UcCmdButtonAdd.BackColor = System.Drawing.Color.White
        Me.UcCmdButtonAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UcCmdButtonAdd.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.UcCmdButtonAdd.ForeColor = System.Drawing.Color.Black
        Me.UcCmdButtonAdd.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UcCmdButtonAdd.Location = New System.Drawing.Point(601, 3)
        Me.UcCmdButtonAdd.Name = "UcCmdButtonAdd"
        Me.UcCmdButtonAdd.Size = New System.Drawing.Size(79, 73)
        Me.UcCmdButtonAdd.TabIndex = 78
        Me.UcCmdButtonAdd.Text = "新加"
        Me.UcCmdButtonAdd.UseVisualStyleBackColor = False
        '
        'UcCmdButtonDel
        '
        Me.UcCmdButtonDel.BackColor = System.Drawing.Color.White
        Me.UcCmdButtonDel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.UcCmdButtonDel.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.UcCmdButtonDel.ForeColor = System.Drawing.Color.Black
        Me.UcCmdButtonDel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UcCmdButtonDel.Location = New System.Drawing.Point(516, 3)
        Me.UcCmdButtonDel.Name = "UcCmdButtonDel"
        Me.UcCmdButtonDel.Size = New System.Drawing.Size(79, 73)
        Me.UcCmdButtonDel.TabIndex = 78
        Me.UcCmdButtonDel.Text = "删除"
        Me.UcCmdButtonDel.UseVisualStyleBackColor = False
        '
        'FormUsers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(798, 518)
        Me.Controls.Add(Me.TlpMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormUsers"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "用户管理"
        Me.TlpMain.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TlpMain As TableLayoutPanel
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents UcCmdButtonClose As UcCmdButton
    Friend WithEvents UcCmdButtonDel As UcCmdButton
    Friend WithEvents UcCmdButtonAdd As UcCmdButton
End Class
