<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcMonitor2Done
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
        components = New ComponentModel.Container()
        ProductNameTb = New Label()
        ProductName2 = New Label()
        UnitPrice = New Label()
        SuspendLayout()
        ' 
        ' ProductName
        ' 
        ProductNameTb.Dock = DockStyle.Top
        ProductNameTb.Font = New Font("宋体", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(134))
        ProductNameTb.Location = New Point(0, 0)
        ProductNameTb.Name = "ProductName"
        ProductNameTb.Size = New Size(100, 42)
        ProductNameTb.TabIndex = 2
        ProductNameTb.Text = "番茄炒蛋"
        ProductNameTb.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' ProductName2
        ' 
        ProductName2.Dock = DockStyle.Fill
        ProductName2.Font = New Font("宋体", 10.5F, FontStyle.Regular, GraphicsUnit.Point, CByte(134))
        ProductName2.ForeColor = Color.OrangeRed
        ProductName2.Location = New Point(0, 42)
        ProductName2.Name = "ProductName2"
        ProductName2.Size = New Size(100, 28)
        ProductName2.TabIndex = 3
        ProductName2.Text = "泰国番茄，农家蛋"
        ProductName2.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' UnitPrice
        ' 
        UnitPrice.Dock = DockStyle.Bottom
        UnitPrice.Font = New Font("Arial", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        UnitPrice.ForeColor = SystemColors.ControlDarkDark
        UnitPrice.Location = New Point(0, 70)
        UnitPrice.Name = "UnitPrice"
        UnitPrice.Size = New Size(100, 30)
        UnitPrice.TabIndex = 6
        UnitPrice.Text = "3.99"
        UnitPrice.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' UcDesk
        ' 
        AutoScaleDimensions = New SizeF(6F, 12F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        BorderStyle = BorderStyle.FixedSingle
        Controls.Add(ProductName2)
        Controls.Add(ProductNameTb)
        Controls.Add(UnitPrice)
        Name = "UcDesk"
        Size = New Size(100, 100)
        ResumeLayout(False)
    End Sub

    Friend WithEvents ProductNameTb As Label
    Friend WithEvents ProductName2 As Label
    Friend WithEvents UnitPrice As Label
End Class
