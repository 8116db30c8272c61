<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcOrderDetailsRemarkParentInfo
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

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnMinusmenu = New System.Windows.Forms.Button()
        Me.btnAddmenu = New System.Windows.Forms.Button()
        Me.Quantity = New System.Windows.Forms.Label()
        Me.ProductNameLb = New System.Windows.Forms.Label()
        Me.UnitPrice = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnMinusmenu
        '
        Me.btnMinusmenu.BackColor = System.Drawing.Color.OrangeRed
        Me.btnMinusmenu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMinusmenu.Font = New System.Drawing.Font("宋体", 18.0!)
        Me.btnMinusmenu.ForeColor = System.Drawing.Color.White
        Me.btnMinusmenu.Location = New System.Drawing.Point(313, 3)
        Me.btnMinusmenu.Name = "btnMinusmenu"
        Me.btnMinusmenu.Size = New System.Drawing.Size(39, 38)
        Me.btnMinusmenu.TabIndex = 8
        Me.btnMinusmenu.Text = "-"
        Me.btnMinusmenu.UseVisualStyleBackColor = False
        '
        'btnAddmenu
        '
        Me.btnAddmenu.BackColor = System.Drawing.Color.OrangeRed
        Me.btnAddmenu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddmenu.Font = New System.Drawing.Font("宋体", 18.0!)
        Me.btnAddmenu.ForeColor = System.Drawing.Color.White
        Me.btnAddmenu.Location = New System.Drawing.Point(358, 3)
        Me.btnAddmenu.Name = "btnAddmenu"
        Me.btnAddmenu.Size = New System.Drawing.Size(39, 38)
        Me.btnAddmenu.TabIndex = 7
        Me.btnAddmenu.Text = "+"
        Me.btnAddmenu.UseVisualStyleBackColor = False
        '
        'Quantity
        '
        Me.Quantity.BackColor = System.Drawing.Color.OrangeRed
        Me.Quantity.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Quantity.ForeColor = System.Drawing.Color.White
        Me.Quantity.Location = New System.Drawing.Point(4, 10)
        Me.Quantity.Name = "Quantity"
        Me.Quantity.Padding = New System.Windows.Forms.Padding(3)
        Me.Quantity.Size = New System.Drawing.Size(25, 25)
        Me.Quantity.TabIndex = 10
        Me.Quantity.Text = "5"
        Me.Quantity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProductNameLb
        '
        Me.ProductNameLb.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ProductNameLb.Location = New System.Drawing.Point(35, 0)
        Me.ProductNameLb.Name = "ProductName"
        Me.ProductNameLb.Size = New System.Drawing.Size(204, 41)
        Me.ProductNameLb.TabIndex = 9
        Me.ProductNameLb.Text = "番茄炒蛋"
        Me.ProductNameLb.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ProductNameLb.UseMnemonic = False
        '
        'UnitPrice
        '
        Me.UnitPrice.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.UnitPrice.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.UnitPrice.Location = New System.Drawing.Point(234, 3)
        Me.UnitPrice.Name = "UnitPrice"
        Me.UnitPrice.Size = New System.Drawing.Size(73, 34)
        Me.UnitPrice.TabIndex = 11
        Me.UnitPrice.Text = "3.99"
        Me.UnitPrice.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UcOrderDetailsRemarkParentInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UnitPrice)
        Me.Controls.Add(Me.btnMinusmenu)
        Me.Controls.Add(Me.btnAddmenu)
        Me.Controls.Add(Me.Quantity)
        Me.Controls.Add(Me.ProductNameLb)
        Me.Name = "UcOrderDetailsRemarkParentInfo"
        Me.Size = New System.Drawing.Size(404, 44)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnMinusmenu As Windows.Forms.Button
    Friend WithEvents btnAddmenu As Windows.Forms.Button
    Friend WithEvents Quantity As Windows.Forms.Label
    Friend WithEvents ProductNameLb As Windows.Forms.Label
    Friend WithEvents UnitPrice As Windows.Forms.Label
End Class
