<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcOrderDetailsRemark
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ProductNameLb = New System.Windows.Forms.Label()
        Me.Remark = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Action = New System.Windows.Forms.ComboBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnMinusmenu = New System.Windows.Forms.Button()
        Me.ButtonAddMenu = New System.Windows.Forms.Button()
        Me.Quantity = New System.Windows.Forms.Label()
        Me.UnitPrice = New System.Windows.Forms.Label()
        Me.flpOrdersParentCodeMenu = New System.Windows.Forms.FlowLayoutPanel()
        Me.UnitPriceChg = New System.Windows.Forms.NumericUpDown()
        Me.ButtonAddMenu10 = New System.Windows.Forms.Button()
        Me.btnMinusmenu10 = New System.Windows.Forms.Button()
        CType(Me.UnitPriceChg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label1.Location = New System.Drawing.Point(28, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "附加信息"
        '
        'ProductNameLb
        '
        Me.ProductNameLb.AutoSize = True
        Me.ProductNameLb.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.ProductNameLb.Location = New System.Drawing.Point(28, 48)
        Me.ProductNameLb.Name = "ProductName"
        Me.ProductNameLb.Size = New System.Drawing.Size(40, 18)
        Me.ProductNameLb.TabIndex = 1
        Me.ProductNameLb.Text = "菜名"
        '
        'Remark
        '
        Me.Remark.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Remark.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Remark.Location = New System.Drawing.Point(30, 80)
        Me.Remark.Multiline = True
        Me.Remark.Name = "Remark"
        Me.Remark.Size = New System.Drawing.Size(296, 86)
        Me.Remark.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label3.Location = New System.Drawing.Point(28, 185)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 18)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "操作"
        '
        'Action
        '
        Me.Action.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Action.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Action.FormattingEnabled = True
        Me.Action.Items.AddRange(New Object() {"无", "催菜", "厨单", "酒水单", "服务员帮助", "上天"})
        Me.Action.Location = New System.Drawing.Point(30, 215)
        Me.Action.Name = "Action"
        Me.Action.Size = New System.Drawing.Size(296, 26)
        Me.Action.TabIndex = 4
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.OrangeRed
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Font = New System.Drawing.Font("宋体", 18.0!)
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(104, 264)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(133, 40)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "确定"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnMinusmenu
        '
        Me.btnMinusmenu.BackColor = System.Drawing.Color.OrangeRed
        Me.btnMinusmenu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMinusmenu.Font = New System.Drawing.Font("宋体", 18.0!)
        Me.btnMinusmenu.ForeColor = System.Drawing.Color.White
        Me.btnMinusmenu.Location = New System.Drawing.Point(59, 264)
        Me.btnMinusmenu.Name = "btnMinusmenu"
        Me.btnMinusmenu.Size = New System.Drawing.Size(40, 40)
        Me.btnMinusmenu.TabIndex = 7
        Me.btnMinusmenu.Text = "-"
        Me.btnMinusmenu.UseVisualStyleBackColor = False
        '
        'ButtonAddMenu
        '
        Me.ButtonAddMenu.BackColor = System.Drawing.Color.OrangeRed
        Me.ButtonAddMenu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonAddMenu.Font = New System.Drawing.Font("宋体", 18.0!)
        Me.ButtonAddMenu.ForeColor = System.Drawing.Color.White
        Me.ButtonAddMenu.Location = New System.Drawing.Point(242, 264)
        Me.ButtonAddMenu.Name = "ButtonAddMenu"
        Me.ButtonAddMenu.Size = New System.Drawing.Size(40, 40)
        Me.ButtonAddMenu.TabIndex = 6
        Me.ButtonAddMenu.Text = "+"
        Me.ButtonAddMenu.UseVisualStyleBackColor = False
        '
        'Quantity
        '
        Me.Quantity.AutoSize = True
        Me.Quantity.BackColor = System.Drawing.Color.OrangeRed
        Me.Quantity.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Quantity.ForeColor = System.Drawing.Color.White
        Me.Quantity.Location = New System.Drawing.Point(287, 9)
        Me.Quantity.Margin = New System.Windows.Forms.Padding(10)
        Me.Quantity.Name = "Quantity"
        Me.Quantity.Padding = New System.Windows.Forms.Padding(3)
        Me.Quantity.Size = New System.Drawing.Size(18, 18)
        Me.Quantity.TabIndex = 8
        Me.Quantity.Text = "5"
        Me.Quantity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UnitPrice
        '
        Me.UnitPrice.AutoSize = True
        Me.UnitPrice.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.UnitPrice.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UnitPrice.Location = New System.Drawing.Point(274, 48)
        Me.UnitPrice.Name = "UnitPrice"
        Me.UnitPrice.Size = New System.Drawing.Size(39, 16)
        Me.UnitPrice.TabIndex = 9
        Me.UnitPrice.Text = "价格"
        '
        'flpOrdersParentCodeMenu
        '
        Me.flpOrdersParentCodeMenu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.flpOrdersParentCodeMenu.AutoScroll = True
        Me.flpOrdersParentCodeMenu.BackColor = System.Drawing.Color.Snow
        Me.flpOrdersParentCodeMenu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flpOrdersParentCodeMenu.Location = New System.Drawing.Point(366, 9)
        Me.flpOrdersParentCodeMenu.Name = "flpOrdersParentCodeMenu"
        Me.flpOrdersParentCodeMenu.Size = New System.Drawing.Size(434, 295)
        Me.flpOrdersParentCodeMenu.TabIndex = 10
        '
        'UnitPriceChg
        '
        Me.UnitPriceChg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitPriceChg.DecimalPlaces = 2
        Me.UnitPriceChg.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnitPriceChg.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.UnitPriceChg.Location = New System.Drawing.Point(231, 42)
        Me.UnitPriceChg.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.UnitPriceChg.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.UnitPriceChg.Name = "UnitPriceChg"
        Me.UnitPriceChg.Size = New System.Drawing.Size(95, 29)
        Me.UnitPriceChg.TabIndex = 16
        Me.UnitPriceChg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.UnitPriceChg.Visible = False
        '
        'ButtonAddMenu10
        '
        Me.ButtonAddMenu10.BackColor = System.Drawing.Color.OrangeRed
        Me.ButtonAddMenu10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonAddMenu10.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonAddMenu10.ForeColor = System.Drawing.Color.White
        Me.ButtonAddMenu10.Location = New System.Drawing.Point(287, 264)
        Me.ButtonAddMenu10.Name = "ButtonAddMenu10"
        Me.ButtonAddMenu10.Size = New System.Drawing.Size(40, 40)
        Me.ButtonAddMenu10.TabIndex = 17
        Me.ButtonAddMenu10.Text = "+10"
        Me.ButtonAddMenu10.UseVisualStyleBackColor = False
        '
        'btnMinusmenu10
        '
        Me.btnMinusmenu10.BackColor = System.Drawing.Color.OrangeRed
        Me.btnMinusmenu10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMinusmenu10.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnMinusmenu10.ForeColor = System.Drawing.Color.White
        Me.btnMinusmenu10.Location = New System.Drawing.Point(14, 264)
        Me.btnMinusmenu10.Name = "btnMinusmenu10"
        Me.btnMinusmenu10.Size = New System.Drawing.Size(40, 40)
        Me.btnMinusmenu10.TabIndex = 18
        Me.btnMinusmenu10.Text = "-10"
        Me.btnMinusmenu10.UseVisualStyleBackColor = False
        '
        'UcOrderDetailsRemark
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.btnMinusmenu10)
        Me.Controls.Add(Me.ButtonAddMenu10)
        Me.Controls.Add(Me.UnitPriceChg)
        Me.Controls.Add(Me.flpOrdersParentCodeMenu)
        Me.Controls.Add(Me.UnitPrice)
        Me.Controls.Add(Me.btnMinusmenu)
        Me.Controls.Add(Me.ButtonAddMenu)
        Me.Controls.Add(Me.Quantity)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Action)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Remark)
        Me.Controls.Add(Me.ProductNameLb)
        Me.Controls.Add(Me.Label1)
        Me.Name = "UcOrderDetailsRemark"
        Me.Size = New System.Drawing.Size(820, 318)
        CType(Me.UnitPriceChg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents ProductNameLb As Label
    Friend WithEvents Remark As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Action As ComboBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnMinusmenu As Button
    Friend WithEvents ButtonAddMenu As Button
    Friend WithEvents Quantity As Label
    Friend WithEvents UnitPrice As Label
    Friend WithEvents flpOrdersParentCodeMenu As FlowLayoutPanel
    Friend WithEvents UnitPriceChg As NumericUpDown
    Friend WithEvents ButtonAddMenu10 As Button
    Friend WithEvents btnMinusmenu10 As Button
End Class
