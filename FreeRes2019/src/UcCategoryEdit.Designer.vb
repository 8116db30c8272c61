<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcCategoryEdit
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
    '可以使用 Windows 窗体设计器修改它。它可能不会被代码编辑器修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UcCategoryEdit))
        Me.btnSave = New System.Windows.Forms.Button()
        Me.CategoryName = New System.Windows.Forms.TextBox()
        Me.CheckBoxCook = New System.Windows.Forms.RadioButton()
        Me.CheckBoxBar = New System.Windows.Forms.RadioButton()
        Me.LabelCategoryName = New System.Windows.Forms.Label()
        Me.LabelCategoryID = New System.Windows.Forms.Label()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.CheckBoxDel = New System.Windows.Forms.CheckBox()
        Me.CheckBoxCookII = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.PrintGroup = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.PrintGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.BackColor = System.Drawing.Color.DarkGray
        Me.btnSave.ForeColor = System.Drawing.Color.White
        Me.btnSave.Name = "btnSave"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'CategoryName
        '
        resources.ApplyResources(Me.CategoryName, "CategoryName")
        Me.CategoryName.Name = "CategoryName"
        '
        'CheckBoxCook
        '
        resources.ApplyResources(Me.CheckBoxCook, "CheckBoxCook")
        Me.CheckBoxCook.Name = "CheckBoxCook"
        Me.CheckBoxCook.UseVisualStyleBackColor = True
        '
        'CheckBoxBar
        '
        resources.ApplyResources(Me.CheckBoxBar, "CheckBoxBar")
        Me.CheckBoxBar.Name = "CheckBoxBar"
        Me.CheckBoxBar.UseVisualStyleBackColor = True
        '
        'LabelCategoryName
        '
        resources.ApplyResources(Me.LabelCategoryName, "LabelCategoryName")
        Me.LabelCategoryName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelCategoryName.Name = "LabelCategoryName"
        '
        'LabelCategoryID
        '
        Me.LabelCategoryID.ForeColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.LabelCategoryID, "LabelCategoryID")
        Me.LabelCategoryID.Name = "LabelCategoryID"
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
        'CheckBoxCookII
        '
        resources.ApplyResources(Me.CheckBoxCookII, "CheckBoxCookII")
        Me.CheckBoxCookII.Name = "CheckBoxCookII"
        Me.CheckBoxCookII.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        resources.ApplyResources(Me.RadioButton1, "RadioButton1")
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'PrintGroup
        '
        resources.ApplyResources(Me.PrintGroup, "PrintGroup")
        Me.PrintGroup.Name = "PrintGroup"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'UcCategoryEdit
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.PrintGroup)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.CheckBoxDel)
        Me.Controls.Add(Me.CheckBoxCookII)
        Me.Controls.Add(Me.CheckBoxBar)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.LabelCategoryID)
        Me.Controls.Add(Me.CheckBoxCook)
        Me.Controls.Add(Me.CategoryName)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.LabelCategoryName)
        Me.Name = "UcCategoryEdit"
        CType(Me.PrintGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnSave As Button
    Friend WithEvents CategoryName As TextBox
    Friend WithEvents CheckBoxCook As RadioButton
    Friend WithEvents CheckBoxBar As RadioButton
    Friend WithEvents LabelCategoryName As Label
    Friend WithEvents LabelCategoryID As Label
    Friend WithEvents btnAdd As Button
    Friend WithEvents CheckBoxDel As CheckBox
    Friend WithEvents CheckBoxCookII As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents PrintGroup As NumericUpDown
    Friend WithEvents Label1 As Label
End Class
