<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcOrderDetails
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
        ProductNameTb = New Label()
        Quantity = New Label()
        UnitPrice = New Label()
        Remark = New Label()
        SuspendLayout()
        ' 
        ' ProductName
        ' 
        ProductNameTb.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        ProductNameTb.AutoEllipsis = True
        ProductNameTb.Font = New Font("Arial", 12F)
        ProductNameTb.Location = New Point(3, 5)
        ProductNameTb.Margin = New Padding(3, 2, 3, 0)
        ProductNameTb.Name = "ProductName"
        ProductNameTb.Size = New Size(171, 51)
        ProductNameTb.TabIndex = 3
        ProductNameTb.Text = "番茄炒蛋"
        ProductNameTb.UseMnemonic = False
        ' 
        ' Quantity
        ' 
        Quantity.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Quantity.Font = New Font("宋体", 12F)
        Quantity.Location = New Point(180, 3)
        Quantity.Name = "Quantity"
        Quantity.Size = New Size(44, 26)
        Quantity.TabIndex = 4
        Quantity.Text = "1"
        Quantity.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' UnitPrice
        ' 
        UnitPrice.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        UnitPrice.Font = New Font("宋体", 12F)
        UnitPrice.Location = New Point(224, 3)
        UnitPrice.Name = "UnitPrice"
        UnitPrice.Size = New Size(49, 26)
        UnitPrice.TabIndex = 5
        UnitPrice.Text = "2.99"
        UnitPrice.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Remark
        ' 
        Remark.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Remark.AutoEllipsis = True
        Remark.Font = New Font("Arial", 10F)
        Remark.ForeColor = Color.OrangeRed
        Remark.Location = New Point(3, 38)
        Remark.Name = "Remark"
        Remark.Size = New Size(268, 23)
        Remark.TabIndex = 6
        Remark.Text = "泰国番茄，农家蛋"
        Remark.TextAlign = ContentAlignment.MiddleLeft
        Remark.UseMnemonic = False
        Remark.Visible = False
        ' 
        ' UcOrderDetails
        ' 
        AutoScaleDimensions = New SizeF(6F, 12F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        Controls.Add(Remark)
        Controls.Add(UnitPrice)
        Controls.Add(Quantity)
        Controls.Add(ProductNameTb)
        Name = "UcOrderDetails"
        Size = New Size(274, 61)
        ResumeLayout(False)
    End Sub

    Friend WithEvents ProductNameTb As Label
    Friend WithEvents Quantity As Label
    Friend WithEvents UnitPrice As Label
    Friend WithEvents Remark As Label

End Class
