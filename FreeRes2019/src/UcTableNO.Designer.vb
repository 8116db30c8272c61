<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UcTableNO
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UcTableNO))
        Me.LabelPersTitle = New System.Windows.Forms.Label()
        Me.btnPersOK = New System.Windows.Forms.Button()
        Me.NumericUpDownPers = New System.Windows.Forms.NumericUpDown()
        Me.LabelDiscountReal = New System.Windows.Forms.Label()
        Me.LabelDiscount = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabelOrderID = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelDeskNo = New System.Windows.Forms.Label()
        Me.LabelTotal = New System.Windows.Forms.Label()
        Me.LabelDesk = New System.Windows.Forms.Label()
        CType(Me.NumericUpDownPers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelPersTitle
        '
        resources.ApplyResources(Me.LabelPersTitle, "LabelPersTitle")
        Me.LabelPersTitle.Name = "LabelPersTitle"
        '
        'btnPersOK
        '
        resources.ApplyResources(Me.btnPersOK, "btnPersOK")
        Me.btnPersOK.BackColor = System.Drawing.Color.OrangeRed
        Me.btnPersOK.ForeColor = System.Drawing.Color.White
        Me.btnPersOK.Name = "btnPersOK"
        Me.btnPersOK.Tag = "PersOK"
        Me.btnPersOK.UseVisualStyleBackColor = False
        '
        'NumericUpDownPers
        '
        resources.ApplyResources(Me.NumericUpDownPers, "NumericUpDownPers")
        Me.NumericUpDownPers.Name = "NumericUpDownPers"
        '
        'LabelDiscountReal
        '
        resources.ApplyResources(Me.LabelDiscountReal, "LabelDiscountReal")
        Me.LabelDiscountReal.ForeColor = System.Drawing.Color.OrangeRed
        Me.LabelDiscountReal.Name = "LabelDiscountReal"
        '
        'LabelDiscount
        '
        resources.ApplyResources(Me.LabelDiscount, "LabelDiscount")
        Me.LabelDiscount.Name = "LabelDiscount"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'LabelOrderID
        '
        resources.ApplyResources(Me.LabelOrderID, "LabelOrderID")
        Me.LabelOrderID.Name = "LabelOrderID"
        Me.LabelOrderID.Tag = "ChangeInvoiceNo"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'LabelDeskNo
        '
        resources.ApplyResources(Me.LabelDeskNo, "LabelDeskNo")
        Me.LabelDeskNo.Name = "LabelDeskNo"
        '
        'LabelTotal
        '
        resources.ApplyResources(Me.LabelTotal, "LabelTotal")
        Me.LabelTotal.Name = "LabelTotal"
        '
        'LabelDesk
        '
        resources.ApplyResources(Me.LabelDesk, "LabelDesk")
        Me.LabelDesk.Name = "LabelDesk"
        '
        'UcTableNO
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LabelPersTitle)
        Me.Controls.Add(Me.btnPersOK)
        Me.Controls.Add(Me.NumericUpDownPers)
        Me.Controls.Add(Me.LabelDiscountReal)
        Me.Controls.Add(Me.LabelDiscount)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LabelOrderID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabelDeskNo)
        Me.Controls.Add(Me.LabelTotal)
        Me.Controls.Add(Me.LabelDesk)
        Me.Name = "UcTableNO"
        CType(Me.NumericUpDownPers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelPersTitle As Label
    Friend WithEvents btnPersOK As Button
    Friend WithEvents NumericUpDownPers As NumericUpDown
    Friend WithEvents LabelDiscountReal As Label
    Friend WithEvents LabelDiscount As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents LabelOrderID As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents LabelDeskNo As Label
    Friend WithEvents LabelTotal As Label
    Friend WithEvents LabelDesk As Label
End Class
