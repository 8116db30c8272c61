<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcMenuEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UcMenuEdit))
        Me.ProductName = New System.Windows.Forms.TextBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.CategoryID = New System.Windows.Forms.ComboBox()
        Me.UnitPrice = New System.Windows.Forms.NumericUpDown()
        Me.Code = New System.Windows.Forms.TextBox()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.CheckBoxDel = New System.Windows.Forms.CheckBox()
        Me.Parent = New System.Windows.Forms.TextBox()
        Me.LabelPhoto = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.UnitPrice2 = New System.Windows.Forms.NumericUpDown()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.lbColor = New System.Windows.Forms.TextBox()
        Me.Tax = New System.Windows.Forms.NumericUpDown()
        Me.Option2 = New System.Windows.Forms.NumericUpDown()
        CType(Me.UnitPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UnitPrice2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Tax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Option2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ProductName
        '
        resources.ApplyResources(Me.ProductName, "ProductName")
        Me.ProductName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ProductName.Name = "ProductName"
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.BackColor = System.Drawing.Color.DarkGray
        Me.btnSave.ForeColor = System.Drawing.Color.White
        Me.btnSave.Name = "btnSave"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'CategoryID
        '
        resources.ApplyResources(Me.CategoryID, "CategoryID")
        Me.CategoryID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CategoryID.FormattingEnabled = True
        Me.CategoryID.Name = "CategoryID"
        '
        'UnitPrice
        '
        resources.ApplyResources(Me.UnitPrice, "UnitPrice")
        Me.UnitPrice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitPrice.DecimalPlaces = 2
        Me.UnitPrice.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.UnitPrice.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.UnitPrice.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.UnitPrice.Name = "UnitPrice"
        '
        'Code
        '
        resources.ApplyResources(Me.Code, "Code")
        Me.Code.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Code.Name = "Code"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.BackColor = System.Drawing.Color.OrangeRed
        Me.btnAdd.ForeColor = System.Drawing.Color.White
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.UseVisualStyleBackColor = False
        '
        'CheckBoxDel
        '
        resources.ApplyResources(Me.CheckBoxDel, "CheckBoxDel")
        Me.CheckBoxDel.Name = "CheckBoxDel"
        Me.CheckBoxDel.UseVisualStyleBackColor = True
        '
        'Parent
        '
        resources.ApplyResources(Me.Parent, "Parent")
        Me.Parent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Parent.Name = "Parent"
        Me.Parent.ReadOnly = True
        '
        'LabelPhoto
        '
        resources.ApplyResources(Me.LabelPhoto, "LabelPhoto")
        Me.LabelPhoto.ForeColor = System.Drawing.Color.Blue
        Me.LabelPhoto.Name = "LabelPhoto"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'UnitPrice2
        '
        resources.ApplyResources(Me.UnitPrice2, "UnitPrice2")
        Me.UnitPrice2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UnitPrice2.DecimalPlaces = 2
        Me.UnitPrice2.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.UnitPrice2.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.UnitPrice2.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.UnitPrice2.Name = "UnitPrice2"
        '
        'lbColor
        '
        resources.ApplyResources(Me.lbColor, "lbColor")
        Me.lbColor.BackColor = System.Drawing.Color.White
        Me.lbColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbColor.Name = "lbColor"
        Me.lbColor.ReadOnly = True
        '
        'Tax
        '
        resources.ApplyResources(Me.Tax, "Tax")
        Me.Tax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Tax.DecimalPlaces = 2
        Me.Tax.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.Tax.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.Tax.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.Tax.Name = "Tax"
        '
        'Option2
        '
        resources.ApplyResources(Me.Option2, "Option2")
        Me.Option2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Option2.ForeColor = System.Drawing.Color.DarkOrange
        Me.Option2.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.Option2.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.Option2.Name = "Option2"
        '
        'UcMenuEdit
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.Option2)
        Me.Controls.Add(Me.Tax)
        Me.Controls.Add(Me.lbColor)
        Me.Controls.Add(Me.UnitPrice2)
        Me.Controls.Add(Me.LabelPhoto)
        Me.Controls.Add(Me.CheckBoxDel)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.Code)
        Me.Controls.Add(Me.UnitPrice)
        Me.Controls.Add(Me.CategoryID)
        Me.Controls.Add(Me.ProductName)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Parent)
        Me.Name = "UcMenuEdit"
        CType(Me.UnitPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UnitPrice2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Tax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Option2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents ProductName As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents CategoryID As System.Windows.Forms.ComboBox
    Friend WithEvents UnitPrice As System.Windows.Forms.NumericUpDown
    Friend WithEvents Code As System.Windows.Forms.TextBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents CheckBoxDel As System.Windows.Forms.CheckBox
    Private WithEvents Parent As System.Windows.Forms.TextBox
    Friend WithEvents LabelPhoto As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents UnitPrice2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents lbColor As System.Windows.Forms.TextBox
    Friend WithEvents Tax As System.Windows.Forms.NumericUpDown
    Friend WithEvents Option2 As System.Windows.Forms.NumericUpDown

End Class
