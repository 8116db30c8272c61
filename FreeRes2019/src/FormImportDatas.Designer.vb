<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormImportDatas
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.DgvProducts = New System.Windows.Forms.DataGridView()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.DgvClients = New System.Windows.Forms.DataGridView()
        Me.btn导入博浩 = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btn导入Excel = New System.Windows.Forms.Button()
        Me.btn长城 = New System.Windows.Forms.Button()
        Me.btn清空 = New System.Windows.Forms.Button()
        Me.btn保存编辑 = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btn导出 = New System.Windows.Forms.Button()
        Me.TextBoxLog = New System.Windows.Forms.TextBox()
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
        Me.TabPage1.Controls.Add(Me.TextBoxLog)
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
        Me.DgvProducts.RowTemplate.Height = 23
        Me.DgvProducts.Size = New System.Drawing.Size(1093, 520)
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
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 12.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DgvClients.DefaultCellStyle = DataGridViewCellStyle2
        Me.DgvClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DgvClients.Location = New System.Drawing.Point(3, 3)
        Me.DgvClients.Name = "DgvClients"
        Me.DgvClients.RowTemplate.Height = 23
        Me.DgvClients.Size = New System.Drawing.Size(1093, 608)
        Me.DgvClients.TabIndex = 1
        '
        'btn导入博浩
        '
        Me.btn导入博浩.BackColor = System.Drawing.Color.OrangeRed
        Me.btn导入博浩.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn导入博浩.Font = New System.Drawing.Font("宋体", 12.0!)
        Me.btn导入博浩.ForeColor = System.Drawing.Color.White
        Me.btn导入博浩.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btn导入博浩.Location = New System.Drawing.Point(101, 3)
        Me.btn导入博浩.Name = "btn导入博浩"
        Me.btn导入博浩.Size = New System.Drawing.Size(92, 45)
        Me.btn导入博浩.TabIndex = 98
        Me.btn导入博浩.Tag = ""
        Me.btn导入博浩.Text = "导入博浩"
        Me.btn导入博浩.UseVisualStyleBackColor = False
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.btn导入Excel)
        Me.FlowLayoutPanel1.Controls.Add(Me.btn导入博浩)
        Me.FlowLayoutPanel1.Controls.Add(Me.btn长城)
        Me.FlowLayoutPanel1.Controls.Add(Me.btn清空)
        Me.FlowLayoutPanel1.Controls.Add(Me.btn保存编辑)
        Me.FlowLayoutPanel1.Controls.Add(Me.btn导出)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1107, 52)
        Me.FlowLayoutPanel1.TabIndex = 2
        '
        'btn导入Excel
        '
        Me.btn导入Excel.BackColor = System.Drawing.Color.OrangeRed
        Me.btn导入Excel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn导入Excel.Font = New System.Drawing.Font("宋体", 12.0!)
        Me.btn导入Excel.ForeColor = System.Drawing.Color.White
        Me.btn导入Excel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btn导入Excel.Location = New System.Drawing.Point(3, 3)
        Me.btn导入Excel.Name = "btn导入Excel"
        Me.btn导入Excel.Size = New System.Drawing.Size(92, 45)
        Me.btn导入Excel.TabIndex = 102
        Me.btn导入Excel.Tag = ""
        Me.btn导入Excel.Text = "导入Excel"
        Me.btn导入Excel.UseVisualStyleBackColor = False
        '
        'btn长城
        '
        Me.btn长城.BackColor = System.Drawing.Color.OrangeRed
        Me.btn长城.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn长城.Font = New System.Drawing.Font("宋体", 12.0!)
        Me.btn长城.ForeColor = System.Drawing.Color.White
        Me.btn长城.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btn长城.Location = New System.Drawing.Point(199, 3)
        Me.btn长城.Name = "btn长城"
        Me.btn长城.Size = New System.Drawing.Size(92, 45)
        Me.btn长城.TabIndex = 99
        Me.btn长城.Tag = ""
        Me.btn长城.Text = "导入长城"
        Me.btn长城.UseVisualStyleBackColor = False
        '
        'btn清空
        '
        Me.btn清空.BackColor = System.Drawing.Color.OrangeRed
        Me.btn清空.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn清空.Font = New System.Drawing.Font("宋体", 12.0!)
        Me.btn清空.ForeColor = System.Drawing.Color.White
        Me.btn清空.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btn清空.Location = New System.Drawing.Point(297, 3)
        Me.btn清空.Name = "btn清空"
        Me.btn清空.Size = New System.Drawing.Size(92, 45)
        Me.btn清空.TabIndex = 100
        Me.btn清空.Tag = ""
        Me.btn清空.Text = "清空"
        Me.btn清空.UseVisualStyleBackColor = False
        '
        'btn保存编辑
        '
        Me.btn保存编辑.BackColor = System.Drawing.Color.OrangeRed
        Me.btn保存编辑.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn保存编辑.Font = New System.Drawing.Font("宋体", 12.0!)
        Me.btn保存编辑.ForeColor = System.Drawing.Color.White
        Me.btn保存编辑.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btn保存编辑.Location = New System.Drawing.Point(395, 3)
        Me.btn保存编辑.Name = "btn保存编辑"
        Me.btn保存编辑.Size = New System.Drawing.Size(92, 45)
        Me.btn保存编辑.TabIndex = 101
        Me.btn保存编辑.Tag = ""
        Me.btn保存编辑.Text = "执行添加"
        Me.btn保存编辑.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btn导出
        '
        Me.btn导出.BackColor = System.Drawing.Color.OrangeRed
        Me.btn导出.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn导出.Font = New System.Drawing.Font("宋体", 12.0!)
        Me.btn导出.ForeColor = System.Drawing.Color.White
        Me.btn导出.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btn导出.Location = New System.Drawing.Point(493, 3)
        Me.btn导出.Name = "btn导出"
        Me.btn导出.Size = New System.Drawing.Size(92, 45)
        Me.btn导出.TabIndex = 103
        Me.btn导出.Tag = ""
        Me.btn导出.Text = "导出"
        Me.btn导出.UseVisualStyleBackColor = False
        '
        'TextBoxLog
        '
        Me.TextBoxLog.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TextBoxLog.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TextBoxLog.Location = New System.Drawing.Point(3, 523)
        Me.TextBoxLog.Multiline = True
        Me.TextBoxLog.Name = "TextBoxLog"
        Me.TextBoxLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxLog.Size = New System.Drawing.Size(1093, 88)
        Me.TextBoxLog.TabIndex = 1
        '
        'FormImportDatas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1107, 692)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Name = "FormImportDatas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "导入导出"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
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
    Friend WithEvents btn导入博浩 As Button
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents btn长城 As Button
    Friend WithEvents btn清空 As Button
    Friend WithEvents btn保存编辑 As Button
    Friend WithEvents DgvClients As DataGridView
    Friend WithEvents btn导入Excel As Button
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents btn导出 As Button
    Friend WithEvents TextBoxLog As TextBox
End Class
