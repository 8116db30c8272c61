<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UcReportDay
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Remark = New System.Windows.Forms.Label()
        Me.UnitPrice = New System.Windows.Forms.Label()
        Me.Quantity = New System.Windows.Forms.Label()
        Me.ProductNameLb = New System.Windows.Forms.Label()
        Me.Status = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Remark
        '
        Me.Remark.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Remark.Font = New System.Drawing.Font("宋体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Remark.ForeColor = System.Drawing.Color.OrangeRed
        Me.Remark.Location = New System.Drawing.Point(3, 28)
        Me.Remark.Name = "Remark"
        Me.Remark.Size = New System.Drawing.Size(135, 32)
        Me.Remark.TabIndex = 10
        Me.Remark.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Remark.UseMnemonic = False
        '
        'UnitPrice
        '
        Me.UnitPrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UnitPrice.Font = New System.Drawing.Font("宋体", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.UnitPrice.Location = New System.Drawing.Point(213, 0)
        Me.UnitPrice.Name = "UnitPrice"
        Me.UnitPrice.Size = New System.Drawing.Size(106, 28)
        Me.UnitPrice.TabIndex = 9
        Me.UnitPrice.Text = "2.99"
        Me.UnitPrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Quantity
        '
        Me.Quantity.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Quantity.Font = New System.Drawing.Font("宋体", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Quantity.Location = New System.Drawing.Point(138, 0)
        Me.Quantity.Name = "Quantity"
        Me.Quantity.Size = New System.Drawing.Size(75, 28)
        Me.Quantity.TabIndex = 8
        Me.Quantity.Text = "1"
        Me.Quantity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProductNameLb
        '
        Me.ProductNameLb.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProductNameLb.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.ProductNameLb.Location = New System.Drawing.Point(3, 0)
        Me.ProductNameLb.Name = "ProductNameLb"
        Me.ProductNameLb.Size = New System.Drawing.Size(135, 28)
        Me.ProductNameLb.TabIndex = 7
        Me.ProductNameLb.Text = "番茄炒蛋"
        Me.ProductNameLb.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ProductNameLb.UseMnemonic = False
        '
        'Status
        '
        Me.Status.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Status.Font = New System.Drawing.Font("宋体", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Status.ForeColor = System.Drawing.Color.OrangeRed
        Me.Status.Location = New System.Drawing.Point(142, 28)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(177, 32)
        Me.Status.TabIndex = 11
        Me.Status.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Status.UseMnemonic = False
        '
        'UcReportDay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Status)
        Me.Controls.Add(Me.Remark)
        Me.Controls.Add(Me.UnitPrice)
        Me.Controls.Add(Me.Quantity)
        Me.Controls.Add(Me.ProductNameLb)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Name = "UcReportDay"
        Me.Size = New System.Drawing.Size(319, 61)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Remark As Label
    Friend WithEvents UnitPrice As Label
    Friend WithEvents Quantity As Label
    Friend WithEvents ProductNameLb As Label
    Friend WithEvents Status As Label
End Class
