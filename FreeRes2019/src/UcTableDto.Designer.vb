<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UcTableDto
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UcTableDto))
        Me.GroupBoxDiscount = New System.Windows.Forms.GroupBox()
        Me.btnOrderDiscountPercentOK = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.NumericUpDownDiscountPercent = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownDiscount = New System.Windows.Forms.NumericUpDown()
        Me.btnOrderDiscountOK = New System.Windows.Forms.Button()
        Me.GroupBoxDiscount.SuspendLayout()
        CType(Me.NumericUpDownDiscountPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownDiscount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxDiscount
        '
        resources.ApplyResources(Me.GroupBoxDiscount, "GroupBoxDiscount")
        Me.GroupBoxDiscount.BackColor = System.Drawing.Color.OrangeRed
        Me.GroupBoxDiscount.Controls.Add(Me.btnOrderDiscountPercentOK)
        Me.GroupBoxDiscount.Controls.Add(Me.Label7)
        Me.GroupBoxDiscount.Controls.Add(Me.NumericUpDownDiscountPercent)
        Me.GroupBoxDiscount.Controls.Add(Me.NumericUpDownDiscount)
        Me.GroupBoxDiscount.Controls.Add(Me.btnOrderDiscountOK)
        Me.GroupBoxDiscount.ForeColor = System.Drawing.Color.White
        Me.GroupBoxDiscount.Name = "GroupBoxDiscount"
        Me.GroupBoxDiscount.TabStop = False
        '
        'btnOrderDiscountPercentOK
        '
        resources.ApplyResources(Me.btnOrderDiscountPercentOK, "btnOrderDiscountPercentOK")
        Me.btnOrderDiscountPercentOK.BackColor = System.Drawing.Color.OrangeRed
        Me.btnOrderDiscountPercentOK.ForeColor = System.Drawing.Color.White
        Me.btnOrderDiscountPercentOK.Name = "btnOrderDiscountPercentOK"
        Me.btnOrderDiscountPercentOK.Tag = "OrderDiscountPercentOK"
        Me.btnOrderDiscountPercentOK.UseVisualStyleBackColor = False
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'NumericUpDownDiscountPercent
        '
        resources.ApplyResources(Me.NumericUpDownDiscountPercent, "NumericUpDownDiscountPercent")
        Me.NumericUpDownDiscountPercent.DecimalPlaces = 2
        Me.NumericUpDownDiscountPercent.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDownDiscountPercent.Name = "NumericUpDownDiscountPercent"
        '
        'NumericUpDownDiscount
        '
        resources.ApplyResources(Me.NumericUpDownDiscount, "NumericUpDownDiscount")
        Me.NumericUpDownDiscount.DecimalPlaces = 2
        Me.NumericUpDownDiscount.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDownDiscount.Name = "NumericUpDownDiscount"
        '
        'btnOrderDiscountOK
        '
        resources.ApplyResources(Me.btnOrderDiscountOK, "btnOrderDiscountOK")
        Me.btnOrderDiscountOK.BackColor = System.Drawing.Color.OrangeRed
        Me.btnOrderDiscountOK.ForeColor = System.Drawing.Color.White
        Me.btnOrderDiscountOK.Name = "btnOrderDiscountOK"
        Me.btnOrderDiscountOK.Tag = "OrderDiscountOK"
        Me.btnOrderDiscountOK.UseVisualStyleBackColor = False
        '
        'UcTableDto
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBoxDiscount)
        Me.Name = "UcTableDto"
        Me.GroupBoxDiscount.ResumeLayout(False)
        Me.GroupBoxDiscount.PerformLayout()
        CType(Me.NumericUpDownDiscountPercent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownDiscount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBoxDiscount As GroupBox
    Friend WithEvents btnOrderDiscountPercentOK As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents NumericUpDownDiscountPercent As NumericUpDown
    Friend WithEvents NumericUpDownDiscount As NumericUpDown
    Friend WithEvents btnOrderDiscountOK As Button
End Class
