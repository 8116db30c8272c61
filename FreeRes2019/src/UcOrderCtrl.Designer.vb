<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcOrderCtrl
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
        Me.btnAddmenu = New System.Windows.Forms.Button()
        Me.btnMinusmenu = New System.Windows.Forms.Button()
        Me.ProductNameTb = New System.Windows.Forms.Label()
        Me.Quantity = New System.Windows.Forms.Label()
        Me.btnPopupOrderRemark = New System.Windows.Forms.Button()
        Me.UnitPrice = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnAddmenu
        '
        Me.btnAddmenu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddmenu.BackColor = System.Drawing.Color.OrangeRed
        Me.btnAddmenu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddmenu.Font = New System.Drawing.Font("宋体", 18.0!)
        Me.btnAddmenu.ForeColor = System.Drawing.Color.White
        Me.btnAddmenu.Location = New System.Drawing.Point(51, 50)
        Me.btnAddmenu.Name = "btnAddmenu"
        Me.btnAddmenu.Size = New System.Drawing.Size(47, 47)
        Me.btnAddmenu.TabIndex = 0
        Me.btnAddmenu.Text = "+"
        Me.btnAddmenu.UseVisualStyleBackColor = False
        Me.btnAddmenu.Visible = False
        '
        'btnMinusmenu
        '
        Me.btnMinusmenu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMinusmenu.BackColor = System.Drawing.Color.OrangeRed
        Me.btnMinusmenu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMinusmenu.Font = New System.Drawing.Font("宋体", 18.0!)
        Me.btnMinusmenu.ForeColor = System.Drawing.Color.White
        Me.btnMinusmenu.Location = New System.Drawing.Point(2, 50)
        Me.btnMinusmenu.Name = "btnMinusmenu"
        Me.btnMinusmenu.Size = New System.Drawing.Size(47, 47)
        Me.btnMinusmenu.TabIndex = 1
        Me.btnMinusmenu.Text = "-"
        Me.btnMinusmenu.UseVisualStyleBackColor = False
        Me.btnMinusmenu.Visible = False
        '
        'ProductNameTb
        '
        Me.ProductNameTb.BackColor = System.Drawing.Color.Transparent
        Me.ProductNameTb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProductNameTb.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.ProductNameTb.Location = New System.Drawing.Point(0, 0)
        Me.ProductNameTb.Name = "ProductName"
        Me.ProductNameTb.Size = New System.Drawing.Size(100, 66)
        Me.ProductNameTb.TabIndex = 2
        Me.ProductNameTb.Text = "番茄炒蛋"
        Me.ProductNameTb.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ProductNameTb.UseMnemonic = False
        '
        'Quantity
        '
        Me.Quantity.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Quantity.BackColor = System.Drawing.Color.OrangeRed
        Me.Quantity.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Quantity.ForeColor = System.Drawing.Color.White
        Me.Quantity.Location = New System.Drawing.Point(69, 4)
        Me.Quantity.Name = "Quantity"
        Me.Quantity.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.Quantity.Size = New System.Drawing.Size(26, 25)
        Me.Quantity.TabIndex = 4
        Me.Quantity.Text = "5"
        Me.Quantity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Quantity.Visible = False
        '
        'btnPopupOrderRemark
        '
        Me.btnPopupOrderRemark.BackColor = System.Drawing.Color.OrangeRed
        Me.btnPopupOrderRemark.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPopupOrderRemark.Font = New System.Drawing.Font("宋体", 15.0!)
        Me.btnPopupOrderRemark.ForeColor = System.Drawing.Color.White
        Me.btnPopupOrderRemark.Location = New System.Drawing.Point(3, 3)
        Me.btnPopupOrderRemark.Name = "btnPopupOrderRemark"
        Me.btnPopupOrderRemark.Size = New System.Drawing.Size(35, 35)
        Me.btnPopupOrderRemark.TabIndex = 5
        Me.btnPopupOrderRemark.Text = "!"
        Me.btnPopupOrderRemark.UseVisualStyleBackColor = False
        Me.btnPopupOrderRemark.Visible = False
        '
        'UnitPrice
        '
        Me.UnitPrice.BackColor = System.Drawing.Color.Transparent
        Me.UnitPrice.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UnitPrice.Font = New System.Drawing.Font("Arial Black", 12.0!)
        Me.UnitPrice.ForeColor = System.Drawing.Color.DimGray
        Me.UnitPrice.Location = New System.Drawing.Point(0, 66)
        Me.UnitPrice.Name = "UnitPrice"
        Me.UnitPrice.Size = New System.Drawing.Size(100, 34)
        Me.UnitPrice.TabIndex = 6
        Me.UnitPrice.Text = "3.99"
        Me.UnitPrice.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UcOrderCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.btnPopupOrderRemark)
        Me.Controls.Add(Me.btnMinusmenu)
        Me.Controls.Add(Me.btnAddmenu)
        Me.Controls.Add(Me.Quantity)
        Me.Controls.Add(Me.ProductNameTb)
        Me.Controls.Add(Me.UnitPrice)
        Me.Name = "UcOrderCtrl"
        Me.Size = New System.Drawing.Size(100, 100)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAddmenu As Button
    Friend WithEvents btnMinusmenu As Button
    Friend WithEvents ProductNameTb As Label
    Friend WithEvents Quantity As Label
    Friend WithEvents btnPopupOrderRemark As Button
    Friend WithEvents UnitPrice As Label
End Class
