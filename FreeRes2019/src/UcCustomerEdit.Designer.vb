<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UcCustomerEdit
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UcCustomerEdit))
    Me.CustomerIDTb = New System.Windows.Forms.TextBox()
    Me.CompanyNameTb = New System.Windows.Forms.TextBox()
    Me.btnSave = New System.Windows.Forms.Button()
    Me.AddressTb = New System.Windows.Forms.TextBox()
    Me.CityTb = New System.Windows.Forms.TextBox()
    Me.PostalCode = New System.Windows.Forms.TextBox()
    Me.Phone = New System.Windows.Forms.TextBox()
    Me.btnSelect = New System.Windows.Forms.Button()
    Me.btnAdd = New System.Windows.Forms.Button()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.CheckBoxDel = New System.Windows.Forms.CheckBox()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.TextBoxCif = New System.Windows.Forms.TextBox()
    Me.CategoryID = New System.Windows.Forms.ComboBox()
    Me.lbColor = New System.Windows.Forms.TextBox()
    Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.RegionTb = New System.Windows.Forms.TextBox()
    Me.SuspendLayout()
    '
    'CustomerIDTb
    '
    resources.ApplyResources(Me.CustomerIDTb, "CustomerIDTb")
    Me.CustomerIDTb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.CustomerIDTb.Name = "CustomerIDTb"
    Me.CustomerIDTb.ReadOnly = True
    '
    'CompanyNameTb
    '
    resources.ApplyResources(Me.CompanyNameTb, "CompanyNameTb")
    Me.CompanyNameTb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.CompanyNameTb.Name = "CompanyNameTb"
    Me.CompanyNameTb.ReadOnly = True
    '
    'btnSave
    '
    resources.ApplyResources(Me.btnSave, "btnSave")
    Me.btnSave.BackColor = System.Drawing.Color.DarkGray
    Me.btnSave.ForeColor = System.Drawing.Color.White
    Me.btnSave.Name = "btnSave"
    Me.btnSave.UseVisualStyleBackColor = False
    '
    'AddressTb
    '
    resources.ApplyResources(Me.AddressTb, "AddressTb")
    Me.AddressTb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.AddressTb.Name = "AddressTb"
    Me.AddressTb.ReadOnly = True
    '
    'CityTb
    '
    resources.ApplyResources(Me.CityTb, "CityTb")
    Me.CityTb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.CityTb.Name = "CityTb"
    Me.CityTb.ReadOnly = True
    '
    'PostalCode
    '
    resources.ApplyResources(Me.PostalCode, "PostalCode")
    Me.PostalCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.PostalCode.Name = "PostalCode"
    Me.PostalCode.ReadOnly = True
    '
    'Phone
    '
    resources.ApplyResources(Me.Phone, "Phone")
    Me.Phone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Phone.Name = "Phone"
    Me.Phone.ReadOnly = True
    '
    'btnSelect
    '
    resources.ApplyResources(Me.btnSelect, "btnSelect")
    Me.btnSelect.BackColor = System.Drawing.Color.DarkGray
    Me.btnSelect.ForeColor = System.Drawing.Color.White
    Me.btnSelect.Name = "btnSelect"
    Me.btnSelect.UseVisualStyleBackColor = False
    '
    'btnAdd
    '
    resources.ApplyResources(Me.btnAdd, "btnAdd")
    Me.btnAdd.BackColor = System.Drawing.Color.OrangeRed
    Me.btnAdd.ForeColor = System.Drawing.Color.White
    Me.btnAdd.Name = "btnAdd"
    Me.btnAdd.UseVisualStyleBackColor = False
    '
    'Label1
    '
    resources.ApplyResources(Me.Label1, "Label1")
    Me.Label1.Name = "Label1"
    '
    'Label2
    '
    resources.ApplyResources(Me.Label2, "Label2")
    Me.Label2.Name = "Label2"
    '
    'Label3
    '
    resources.ApplyResources(Me.Label3, "Label3")
    Me.Label3.Name = "Label3"
    '
    'Label4
    '
    resources.ApplyResources(Me.Label4, "Label4")
    Me.Label4.Name = "Label4"
    '
    'Label5
    '
    resources.ApplyResources(Me.Label5, "Label5")
    Me.Label5.Name = "Label5"
    '
    'CheckBoxDel
    '
    resources.ApplyResources(Me.CheckBoxDel, "CheckBoxDel")
    Me.CheckBoxDel.Name = "CheckBoxDel"
    Me.CheckBoxDel.UseVisualStyleBackColor = True
    '
    'Label6
    '
    resources.ApplyResources(Me.Label6, "Label6")
    Me.Label6.Name = "Label6"
    '
    'Label7
    '
    resources.ApplyResources(Me.Label7, "Label7")
    Me.Label7.Name = "Label7"
    '
    'TextBoxCif
    '
    resources.ApplyResources(Me.TextBoxCif, "TextBoxCif")
    Me.TextBoxCif.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TextBoxCif.Name = "TextBoxCif"
    Me.TextBoxCif.ReadOnly = True
    '
    'CategoryID
    '
    resources.ApplyResources(Me.CategoryID, "CategoryID")
    Me.CategoryID.FormattingEnabled = True
    Me.CategoryID.Name = "CategoryID"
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
    'Label8
    '
    resources.ApplyResources(Me.Label8, "Label8")
    Me.Label8.Name = "Label8"
    '
    'RegionTb
    '
    resources.ApplyResources(Me.RegionTb, "RegionTb")
    Me.RegionTb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.RegionTb.Name = "RegionTb"
    Me.RegionTb.ReadOnly = True
    '
    'UcCustomerEdit
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Controls.Add(Me.RegionTb)
    Me.Controls.Add(Me.lbColor)
    Me.Controls.Add(Me.CategoryID)
    Me.Controls.Add(Me.Label7)
    Me.Controls.Add(Me.TextBoxCif)
    Me.Controls.Add(Me.Label6)
    Me.Controls.Add(Me.CheckBoxDel)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.btnAdd)
    Me.Controls.Add(Me.btnSelect)
    Me.Controls.Add(Me.Phone)
    Me.Controls.Add(Me.PostalCode)
    Me.Controls.Add(Me.AddressTb)
    Me.Controls.Add(Me.CityTb)
    Me.Controls.Add(Me.CustomerIDTb)
    Me.Controls.Add(Me.CompanyNameTb)
    Me.Controls.Add(Me.btnSave)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.Label8)
    Me.Name = "UcCustomerEdit"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents CustomerIDTb As TextBox
  Friend WithEvents CompanyNameTb As TextBox
  Friend WithEvents btnSave As Button
  Friend WithEvents AddressTb As TextBox
  Friend WithEvents CityTb As TextBox
  Friend WithEvents PostalCode As TextBox
  Friend WithEvents Phone As TextBox
  Friend WithEvents btnSelect As Button
  Friend WithEvents btnAdd As Button
  Friend WithEvents Label1 As Label
  Friend WithEvents Label2 As Label
  Friend WithEvents Label3 As Label
  Friend WithEvents Label4 As Label
  Friend WithEvents Label5 As Label
  Friend WithEvents CheckBoxDel As CheckBox
  Friend WithEvents Label6 As Label
  Friend WithEvents Label7 As Label
  Friend WithEvents TextBoxCif As TextBox
  Friend WithEvents CategoryID As ComboBox
  Friend WithEvents lbColor As TextBox
  Friend WithEvents ColorDialog1 As ColorDialog
  Friend WithEvents Label8 As Label
  Friend WithEvents RegionTb As TextBox
End Class
