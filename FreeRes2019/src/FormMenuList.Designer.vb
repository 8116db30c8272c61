<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMenuList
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.DgvProducts = New System.Windows.Forms.DataGridView()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.DgvClients = New System.Windows.Forms.DataGridView()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btn保存 = New System.Windows.Forms.Button()
        Me.btn删除 = New System.Windows.Forms.Button()
        Me.btn退出 = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.DgvProducts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.DgvClients, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 52)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1107, 640)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.DgvProducts)
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1099, 614)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "商品"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'DgvProducts
        '
        Me.DgvProducts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 12.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DgvProducts.DefaultCellStyle = DataGridViewCellStyle1
        Me.DgvProducts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DgvProducts.Location = New System.Drawing.Point(3, 3)
        Me.DgvProducts.Name = "DgvProducts"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 11.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgvProducts.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DgvProducts.RowTemplate.Height = 23
        Me.DgvProducts.Size = New System.Drawing.Size(1093, 608)
        Me.DgvProducts.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.DgvClients)
        Me.TabPage2.Location = New System.Drawing.Point(4, 4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1099, 614)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "客户"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'DgvClients
        '
        Me.DgvClients.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 12.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DgvClients.DefaultCellStyle = DataGridViewCellStyle3
        Me.DgvClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DgvClients.Location = New System.Drawing.Point(3, 3)
        Me.DgvClients.Name = "DgvClients"
        Me.DgvClients.RowTemplate.Height = 23
        Me.DgvClients.Size = New System.Drawing.Size(1093, 608)
        Me.DgvClients.TabIndex = 1
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.btn保存)
        Me.FlowLayoutPanel1.Controls.Add(Me.btn删除)
        Me.FlowLayoutPanel1.Controls.Add(Me.btn退出)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1107, 52)
        Me.FlowLayoutPanel1.TabIndex = 2
        '
        'btn保存
        '
        Me.btn保存.BackColor = System.Drawing.Color.OrangeRed
        Me.btn保存.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn保存.Font = New System.Drawing.Font("宋体", 12.0!)
        Me.btn保存.ForeColor = System.Drawing.Color.White
        Me.btn保存.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btn保存.Location = New System.Drawing.Point(3, 3)
        Me.btn保存.Name = "btn保存"
        Me.btn保存.Size = New System.Drawing.Size(92, 45)
        Me.btn保存.TabIndex = 100
        Me.btn保存.Tag = ""
        Me.btn保存.Text = "保存"
        Me.btn保存.UseVisualStyleBackColor = False
        '
        'btn删除
        '
        Me.btn删除.BackColor = System.Drawing.Color.OrangeRed
        Me.btn删除.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn删除.Font = New System.Drawing.Font("宋体", 12.0!)
        Me.btn删除.ForeColor = System.Drawing.Color.White
        Me.btn删除.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btn删除.Location = New System.Drawing.Point(101, 3)
        Me.btn删除.Name = "btn删除"
        Me.btn删除.Size = New System.Drawing.Size(92, 45)
        Me.btn删除.TabIndex = 101
        Me.btn删除.Tag = ""
        Me.btn删除.Text = "删除"
        Me.btn删除.UseVisualStyleBackColor = False
        '
        'btn退出
        '
        Me.btn退出.BackColor = System.Drawing.Color.OrangeRed
        Me.btn退出.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn退出.Font = New System.Drawing.Font("宋体", 12.0!)
        Me.btn退出.ForeColor = System.Drawing.Color.White
        Me.btn退出.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btn退出.Location = New System.Drawing.Point(199, 3)
        Me.btn退出.Name = "btn退出"
        Me.btn退出.Size = New System.Drawing.Size(92, 45)
        Me.btn退出.TabIndex = 103
        Me.btn退出.Tag = ""
        Me.btn退出.Text = "退出"
        Me.btn退出.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'FormMenuList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1107, 692)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Name = "FormMenuList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "菜单"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.DgvProducts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.DgvClients, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents DgvProducts As DataGridView
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents btn保存 As Button
    Friend WithEvents btn删除 As Button
    Friend WithEvents DgvClients As DataGridView
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents btn退出 As Button
End Class
