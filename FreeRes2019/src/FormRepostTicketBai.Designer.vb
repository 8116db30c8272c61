<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRepostTicketBai
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dgvMounth = New System.Windows.Forms.DataGridView()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.DgvProducts = New System.Windows.Forms.DataGridView()
        Me.TextBoxTitle = New System.Windows.Forms.TextBox()
        Me.TextBoxLog = New System.Windows.Forms.TextBox()
        Me.Flp1 = New FreeRes2019.FlpX()
        Me.DateStart = New System.Windows.Forms.DateTimePicker()
        Me.DateEnd = New System.Windows.Forms.DateTimePicker()
        Me.btn查询 = New System.Windows.Forms.Button()
        Me.btn导出 = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgvMounth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        CType(Me.DgvProducts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Flp1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 52)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1107, 640)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 1
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.dgvMounth)
        Me.TabPage2.Location = New System.Drawing.Point(4, 4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1099, 614)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "月报表"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'dgvMounth
        '
        Me.dgvMounth.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 12.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvMounth.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvMounth.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvMounth.Location = New System.Drawing.Point(3, 3)
        Me.dgvMounth.Name = "dgvMounth"
        Me.dgvMounth.RowTemplate.Height = 23
        Me.dgvMounth.Size = New System.Drawing.Size(1093, 608)
        Me.dgvMounth.TabIndex = 3
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.DgvProducts)
        Me.TabPage1.Controls.Add(Me.TextBoxTitle)
        Me.TabPage1.Controls.Add(Me.TextBoxLog)
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1099, 614)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "日报表"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'DgvProducts
        '
        Me.DgvProducts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("宋体", 12.0!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DgvProducts.DefaultCellStyle = DataGridViewCellStyle4
        Me.DgvProducts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DgvProducts.Location = New System.Drawing.Point(3, 53)
        Me.DgvProducts.Name = "DgvProducts"
        Me.DgvProducts.RowTemplate.Height = 23
        Me.DgvProducts.Size = New System.Drawing.Size(1093, 324)
        Me.DgvProducts.TabIndex = 2
        '
        'TextBoxTitle
        '
        Me.TextBoxTitle.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TextBoxTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextBoxTitle.Location = New System.Drawing.Point(3, 3)
        Me.TextBoxTitle.Multiline = True
        Me.TextBoxTitle.Name = "TextBoxTitle"
        Me.TextBoxTitle.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxTitle.Size = New System.Drawing.Size(1093, 50)
        Me.TextBoxTitle.TabIndex = 3
        '
        'TextBoxLog
        '
        Me.TextBoxLog.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TextBoxLog.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TextBoxLog.Location = New System.Drawing.Point(3, 377)
        Me.TextBoxLog.Multiline = True
        Me.TextBoxLog.Name = "TextBoxLog"
        Me.TextBoxLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxLog.Size = New System.Drawing.Size(1093, 234)
        Me.TextBoxLog.TabIndex = 1
        '
        'Flp1
        '
        Me.Flp1.Controls.Add(Me.DateStart)
        Me.Flp1.Controls.Add(Me.DateEnd)
        Me.Flp1.Controls.Add(Me.btn查询)
        Me.Flp1.Controls.Add(Me.btn导出)
        Me.Flp1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Flp1.Location = New System.Drawing.Point(0, 0)
        Me.Flp1.Name = "Flp1"
        Me.Flp1.Size = New System.Drawing.Size(1107, 52)
        Me.Flp1.TabIndex = 2
        '
        'DateStart
        '
        Me.DateStart.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.DateStart.CalendarFont = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.DateStart.Font = New System.Drawing.Font("宋体", 12.0!)
        Me.DateStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateStart.Location = New System.Drawing.Point(3, 12)
        Me.DateStart.Name = "DateStart"
        Me.DateStart.Size = New System.Drawing.Size(109, 26)
        Me.DateStart.TabIndex = 104
        '
        'DateEnd
        '
        Me.DateEnd.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.DateEnd.CalendarFont = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.DateEnd.Font = New System.Drawing.Font("宋体", 12.0!)
        Me.DateEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateEnd.Location = New System.Drawing.Point(118, 12)
        Me.DateEnd.Name = "DateEnd"
        Me.DateEnd.Size = New System.Drawing.Size(109, 26)
        Me.DateEnd.TabIndex = 105
        '
        'btn查询
        '
        Me.btn查询.BackColor = System.Drawing.Color.OrangeRed
        Me.btn查询.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn查询.Font = New System.Drawing.Font("宋体", 12.0!)
        Me.btn查询.ForeColor = System.Drawing.Color.White
        Me.btn查询.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btn查询.Location = New System.Drawing.Point(233, 3)
        Me.btn查询.Name = "btn查询"
        Me.btn查询.Size = New System.Drawing.Size(92, 45)
        Me.btn查询.TabIndex = 106
        Me.btn查询.Tag = ""
        Me.btn查询.Text = "查询"
        Me.btn查询.UseVisualStyleBackColor = False
        '
        'btn导出
        '
        Me.btn导出.BackColor = System.Drawing.Color.OrangeRed
        Me.btn导出.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn导出.Font = New System.Drawing.Font("宋体", 12.0!)
        Me.btn导出.ForeColor = System.Drawing.Color.White
        Me.btn导出.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btn导出.Location = New System.Drawing.Point(331, 3)
        Me.btn导出.Name = "btn导出"
        Me.btn导出.Size = New System.Drawing.Size(92, 45)
        Me.btn导出.TabIndex = 107
        Me.btn导出.Tag = ""
        Me.btn导出.Text = "导出"
        Me.btn导出.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'FormRepostTicketBai
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1107, 692)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Flp1)
        Me.Name = "FormRepostTicketBai"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TicketBai 查询"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.dgvMounth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.DgvProducts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Flp1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents Flp1 As FlpX
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents TextBoxLog As TextBox
    Friend WithEvents DateStart As DateTimePicker
    Friend WithEvents DateEnd As DateTimePicker
    Friend WithEvents btn查询 As Button
    Friend WithEvents DgvProducts As DataGridView
    Friend WithEvents btn导出 As Button
    Friend WithEvents TextBoxTitle As TextBox
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents dgvMounth As DataGridView
End Class
