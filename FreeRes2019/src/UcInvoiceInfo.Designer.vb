<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcInvoiceInfo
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
        Dim Label1 As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UcInvoiceInfo))
        Dim CompanyNameLabel As System.Windows.Forms.Label
        Dim PhoneLabel As System.Windows.Forms.Label
        Dim PostalCodeLabel As System.Windows.Forms.Label
        Dim AddressLabel1 As System.Windows.Forms.Label
        Dim Label3 As System.Windows.Forms.Label
        Dim Label4 As System.Windows.Forms.Label
        Me.ButtonPad_Point = New System.Windows.Forms.Button()
        Me.ButtonPad_Pie = New System.Windows.Forms.Button()
        Me.ButtonPad_Add = New System.Windows.Forms.Button()
        Me.ButtonPad_L = New System.Windows.Forms.Button()
        Me.ButtonPad_Enter2 = New System.Windows.Forms.Button()
        Me.ButtonPad_M = New System.Windows.Forms.Button()
        Me.ButtonPad_V = New System.Windows.Forms.Button()
        Me.ButtonPad_B = New System.Windows.Forms.Button()
        Me.ButtonPad_N = New System.Windows.Forms.Button()
        Me.ButtonPad_Z = New System.Windows.Forms.Button()
        Me.ButtonPad_X = New System.Windows.Forms.Button()
        Me.ButtonPad_C = New System.Windows.Forms.Button()
        Me.ButtonPad_J = New System.Windows.Forms.Button()
        Me.ButtonPad_K = New System.Windows.Forms.Button()
        Me.ButtonPad_F = New System.Windows.Forms.Button()
        Me.ButtonPad_G = New System.Windows.Forms.Button()
        Me.ButtonPad_H = New System.Windows.Forms.Button()
        Me.TextBoxCif = New System.Windows.Forms.TextBox()
        Me.AdressTextBox = New System.Windows.Forms.TextBox()
        Me.CompanyNameTextBox = New System.Windows.Forms.TextBox()
        Me.PhoneTextBox = New System.Windows.Forms.TextBox()
        Me.PostalCodeTextBox = New System.Windows.Forms.TextBox()
        Me.ButtonPad_A = New System.Windows.Forms.Button()
        Me.ButtonPad_S = New System.Windows.Forms.Button()
        Me.ButtonPad_D = New System.Windows.Forms.Button()
        Me.ButtonPad_P = New System.Windows.Forms.Button()
        Me.ButtonPad_BS2 = New System.Windows.Forms.Button()
        Me.ButtonPad_U = New System.Windows.Forms.Button()
        Me.ButtonPad_I = New System.Windows.Forms.Button()
        Me.ButtonPad_O = New System.Windows.Forms.Button()
        Me.ButtonPad_R = New System.Windows.Forms.Button()
        Me.ButtonPad_T = New System.Windows.Forms.Button()
        Me.ButtonPad_Y = New System.Windows.Forms.Button()
        Me.ButtonPad_Q = New System.Windows.Forms.Button()
        Me.ButtonPad_W = New System.Windows.Forms.Button()
        Me.ButtonPad_E = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.LabelInvoiceID = New System.Windows.Forms.Label()
        Me.ButtonPrnInvoice = New System.Windows.Forms.Button()
        Me.ButtonPad_Num5 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num4 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num3 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num2 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num1 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num6 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num7 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num8 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num9 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num0 = New System.Windows.Forms.Button()
        Me.ButtonPad_Space = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.CityTextBox = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBoxSerch = New System.Windows.Forms.TextBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.ButtonSaveRemark = New System.Windows.Forms.Button()
        Me.txtRemark = New System.Windows.Forms.TextBox()
        Me.ButtonClear = New System.Windows.Forms.Button()
        Me.txtMessage = New System.Windows.Forms.Label()
        Label1 = New System.Windows.Forms.Label()
        CompanyNameLabel = New System.Windows.Forms.Label()
        PhoneLabel = New System.Windows.Forms.Label()
        PostalCodeLabel = New System.Windows.Forms.Label()
        AddressLabel1 = New System.Windows.Forms.Label()
        Label3 = New System.Windows.Forms.Label()
        Label4 = New System.Windows.Forms.Label()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Label1, "Label1")
        Label1.ForeColor = System.Drawing.Color.Black
        Label1.Name = "Label1"
        '
        'CompanyNameLabel
        '
        resources.ApplyResources(CompanyNameLabel, "CompanyNameLabel")
        CompanyNameLabel.Name = "CompanyNameLabel"
        '
        'PhoneLabel
        '
        resources.ApplyResources(PhoneLabel, "PhoneLabel")
        PhoneLabel.ForeColor = System.Drawing.Color.Black
        PhoneLabel.Name = "PhoneLabel"
        '
        'PostalCodeLabel
        '
        resources.ApplyResources(PostalCodeLabel, "PostalCodeLabel")
        PostalCodeLabel.ForeColor = System.Drawing.Color.MidnightBlue
        PostalCodeLabel.Name = "PostalCodeLabel"
        '
        'AddressLabel1
        '
        resources.ApplyResources(AddressLabel1, "AddressLabel1")
        AddressLabel1.ForeColor = System.Drawing.Color.MidnightBlue
        AddressLabel1.Name = "AddressLabel1"
        '
        'Label3
        '
        resources.ApplyResources(Label3, "Label3")
        Label3.ForeColor = System.Drawing.Color.MidnightBlue
        Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Label4, "Label4")
        Label4.ForeColor = System.Drawing.Color.OrangeRed
        Label4.Name = "Label4"
        '
        'ButtonPad_Point
        '
        resources.ApplyResources(Me.ButtonPad_Point, "ButtonPad_Point")
        Me.ButtonPad_Point.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Point.Name = "ButtonPad_Point"
        Me.ButtonPad_Point.UseVisualStyleBackColor = True
        '
        'ButtonPad_Pie
        '
        resources.ApplyResources(Me.ButtonPad_Pie, "ButtonPad_Pie")
        Me.ButtonPad_Pie.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Pie.Name = "ButtonPad_Pie"
        Me.ButtonPad_Pie.UseVisualStyleBackColor = True
        '
        'ButtonPad_Add
        '
        resources.ApplyResources(Me.ButtonPad_Add, "ButtonPad_Add")
        Me.ButtonPad_Add.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Add.Name = "ButtonPad_Add"
        Me.ButtonPad_Add.UseVisualStyleBackColor = True
        '
        'ButtonPad_L
        '
        resources.ApplyResources(Me.ButtonPad_L, "ButtonPad_L")
        Me.ButtonPad_L.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_L.Name = "ButtonPad_L"
        Me.ButtonPad_L.UseVisualStyleBackColor = True
        '
        'ButtonPad_Enter2
        '
        resources.ApplyResources(Me.ButtonPad_Enter2, "ButtonPad_Enter2")
        Me.ButtonPad_Enter2.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Enter2.Name = "ButtonPad_Enter2"
        Me.ButtonPad_Enter2.UseVisualStyleBackColor = True
        '
        'ButtonPad_M
        '
        resources.ApplyResources(Me.ButtonPad_M, "ButtonPad_M")
        Me.ButtonPad_M.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_M.Name = "ButtonPad_M"
        Me.ButtonPad_M.UseVisualStyleBackColor = True
        '
        'ButtonPad_V
        '
        resources.ApplyResources(Me.ButtonPad_V, "ButtonPad_V")
        Me.ButtonPad_V.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_V.Name = "ButtonPad_V"
        Me.ButtonPad_V.UseVisualStyleBackColor = True
        '
        'ButtonPad_B
        '
        resources.ApplyResources(Me.ButtonPad_B, "ButtonPad_B")
        Me.ButtonPad_B.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_B.Name = "ButtonPad_B"
        Me.ButtonPad_B.UseVisualStyleBackColor = True
        '
        'ButtonPad_N
        '
        resources.ApplyResources(Me.ButtonPad_N, "ButtonPad_N")
        Me.ButtonPad_N.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_N.Name = "ButtonPad_N"
        Me.ButtonPad_N.UseVisualStyleBackColor = True
        '
        'ButtonPad_Z
        '
        resources.ApplyResources(Me.ButtonPad_Z, "ButtonPad_Z")
        Me.ButtonPad_Z.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Z.Name = "ButtonPad_Z"
        Me.ButtonPad_Z.UseVisualStyleBackColor = True
        '
        'ButtonPad_X
        '
        resources.ApplyResources(Me.ButtonPad_X, "ButtonPad_X")
        Me.ButtonPad_X.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_X.Name = "ButtonPad_X"
        Me.ButtonPad_X.UseVisualStyleBackColor = True
        '
        'ButtonPad_C
        '
        resources.ApplyResources(Me.ButtonPad_C, "ButtonPad_C")
        Me.ButtonPad_C.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_C.Name = "ButtonPad_C"
        Me.ButtonPad_C.UseVisualStyleBackColor = True
        '
        'ButtonPad_J
        '
        resources.ApplyResources(Me.ButtonPad_J, "ButtonPad_J")
        Me.ButtonPad_J.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_J.Name = "ButtonPad_J"
        Me.ButtonPad_J.UseVisualStyleBackColor = True
        '
        'ButtonPad_K
        '
        resources.ApplyResources(Me.ButtonPad_K, "ButtonPad_K")
        Me.ButtonPad_K.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_K.Name = "ButtonPad_K"
        Me.ButtonPad_K.UseVisualStyleBackColor = True
        '
        'ButtonPad_F
        '
        resources.ApplyResources(Me.ButtonPad_F, "ButtonPad_F")
        Me.ButtonPad_F.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_F.Name = "ButtonPad_F"
        Me.ButtonPad_F.UseVisualStyleBackColor = True
        '
        'ButtonPad_G
        '
        resources.ApplyResources(Me.ButtonPad_G, "ButtonPad_G")
        Me.ButtonPad_G.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_G.Name = "ButtonPad_G"
        Me.ButtonPad_G.UseVisualStyleBackColor = True
        '
        'ButtonPad_H
        '
        resources.ApplyResources(Me.ButtonPad_H, "ButtonPad_H")
        Me.ButtonPad_H.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_H.Name = "ButtonPad_H"
        Me.ButtonPad_H.UseVisualStyleBackColor = True
        '
        'TextBoxCif
        '
        resources.ApplyResources(Me.TextBoxCif, "TextBoxCif")
        Me.TextBoxCif.ForeColor = System.Drawing.Color.DarkBlue
        Me.TextBoxCif.Name = "TextBoxCif"
        '
        'AdressTextBox
        '
        resources.ApplyResources(Me.AdressTextBox, "AdressTextBox")
        Me.AdressTextBox.ForeColor = System.Drawing.Color.MidnightBlue
        Me.AdressTextBox.Name = "AdressTextBox"
        '
        'CompanyNameTextBox
        '
        resources.ApplyResources(Me.CompanyNameTextBox, "CompanyNameTextBox")
        Me.CompanyNameTextBox.Name = "CompanyNameTextBox"
        '
        'PhoneTextBox
        '
        resources.ApplyResources(Me.PhoneTextBox, "PhoneTextBox")
        Me.PhoneTextBox.ForeColor = System.Drawing.Color.DarkBlue
        Me.PhoneTextBox.Name = "PhoneTextBox"
        '
        'PostalCodeTextBox
        '
        resources.ApplyResources(Me.PostalCodeTextBox, "PostalCodeTextBox")
        Me.PostalCodeTextBox.ForeColor = System.Drawing.Color.MidnightBlue
        Me.PostalCodeTextBox.Name = "PostalCodeTextBox"
        '
        'ButtonPad_A
        '
        resources.ApplyResources(Me.ButtonPad_A, "ButtonPad_A")
        Me.ButtonPad_A.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_A.Name = "ButtonPad_A"
        Me.ButtonPad_A.UseVisualStyleBackColor = True
        '
        'ButtonPad_S
        '
        resources.ApplyResources(Me.ButtonPad_S, "ButtonPad_S")
        Me.ButtonPad_S.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_S.Name = "ButtonPad_S"
        Me.ButtonPad_S.UseVisualStyleBackColor = True
        '
        'ButtonPad_D
        '
        resources.ApplyResources(Me.ButtonPad_D, "ButtonPad_D")
        Me.ButtonPad_D.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_D.Name = "ButtonPad_D"
        Me.ButtonPad_D.UseVisualStyleBackColor = True
        '
        'ButtonPad_P
        '
        resources.ApplyResources(Me.ButtonPad_P, "ButtonPad_P")
        Me.ButtonPad_P.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_P.Name = "ButtonPad_P"
        Me.ButtonPad_P.UseVisualStyleBackColor = True
        '
        'ButtonPad_BS2
        '
        resources.ApplyResources(Me.ButtonPad_BS2, "ButtonPad_BS2")
        Me.ButtonPad_BS2.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_BS2.Name = "ButtonPad_BS2"
        Me.ButtonPad_BS2.UseVisualStyleBackColor = True
        '
        'ButtonPad_U
        '
        resources.ApplyResources(Me.ButtonPad_U, "ButtonPad_U")
        Me.ButtonPad_U.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_U.Name = "ButtonPad_U"
        Me.ButtonPad_U.UseVisualStyleBackColor = True
        '
        'ButtonPad_I
        '
        resources.ApplyResources(Me.ButtonPad_I, "ButtonPad_I")
        Me.ButtonPad_I.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_I.Name = "ButtonPad_I"
        Me.ButtonPad_I.UseVisualStyleBackColor = True
        '
        'ButtonPad_O
        '
        resources.ApplyResources(Me.ButtonPad_O, "ButtonPad_O")
        Me.ButtonPad_O.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_O.Name = "ButtonPad_O"
        Me.ButtonPad_O.UseVisualStyleBackColor = True
        '
        'ButtonPad_R
        '
        resources.ApplyResources(Me.ButtonPad_R, "ButtonPad_R")
        Me.ButtonPad_R.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_R.Name = "ButtonPad_R"
        Me.ButtonPad_R.UseVisualStyleBackColor = True
        '
        'ButtonPad_T
        '
        resources.ApplyResources(Me.ButtonPad_T, "ButtonPad_T")
        Me.ButtonPad_T.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_T.Name = "ButtonPad_T"
        Me.ButtonPad_T.UseVisualStyleBackColor = True
        '
        'ButtonPad_Y
        '
        resources.ApplyResources(Me.ButtonPad_Y, "ButtonPad_Y")
        Me.ButtonPad_Y.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Y.Name = "ButtonPad_Y"
        Me.ButtonPad_Y.UseVisualStyleBackColor = True
        '
        'ButtonPad_Q
        '
        resources.ApplyResources(Me.ButtonPad_Q, "ButtonPad_Q")
        Me.ButtonPad_Q.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Q.Name = "ButtonPad_Q"
        Me.ButtonPad_Q.UseVisualStyleBackColor = True
        '
        'ButtonPad_W
        '
        resources.ApplyResources(Me.ButtonPad_W, "ButtonPad_W")
        Me.ButtonPad_W.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_W.Name = "ButtonPad_W"
        Me.ButtonPad_W.UseVisualStyleBackColor = True
        '
        'ButtonPad_E
        '
        resources.ApplyResources(Me.ButtonPad_E, "ButtonPad_E")
        Me.ButtonPad_E.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_E.Name = "ButtonPad_E"
        Me.ButtonPad_E.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        resources.ApplyResources(Me.ButtonOK, "ButtonOK")
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'LabelInvoiceID
        '
        Me.LabelInvoiceID.ForeColor = System.Drawing.Color.Gray
        resources.ApplyResources(Me.LabelInvoiceID, "LabelInvoiceID")
        Me.LabelInvoiceID.Name = "LabelInvoiceID"
        '
        'ButtonPrnInvoice
        '
        resources.ApplyResources(Me.ButtonPrnInvoice, "ButtonPrnInvoice")
        Me.ButtonPrnInvoice.Name = "ButtonPrnInvoice"
        Me.ButtonPrnInvoice.UseVisualStyleBackColor = True
        '
        'ButtonPad_Num5
        '
        resources.ApplyResources(Me.ButtonPad_Num5, "ButtonPad_Num5")
        Me.ButtonPad_Num5.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num5.Name = "ButtonPad_Num5"
        Me.ButtonPad_Num5.UseVisualStyleBackColor = True
        '
        'ButtonPad_Num4
        '
        resources.ApplyResources(Me.ButtonPad_Num4, "ButtonPad_Num4")
        Me.ButtonPad_Num4.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num4.Name = "ButtonPad_Num4"
        Me.ButtonPad_Num4.UseVisualStyleBackColor = True
        '
        'ButtonPad_Num3
        '
        resources.ApplyResources(Me.ButtonPad_Num3, "ButtonPad_Num3")
        Me.ButtonPad_Num3.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num3.Name = "ButtonPad_Num3"
        Me.ButtonPad_Num3.UseVisualStyleBackColor = True
        '
        'ButtonPad_Num2
        '
        resources.ApplyResources(Me.ButtonPad_Num2, "ButtonPad_Num2")
        Me.ButtonPad_Num2.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num2.Name = "ButtonPad_Num2"
        Me.ButtonPad_Num2.UseVisualStyleBackColor = True
        '
        'ButtonPad_Num1
        '
        resources.ApplyResources(Me.ButtonPad_Num1, "ButtonPad_Num1")
        Me.ButtonPad_Num1.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num1.Name = "ButtonPad_Num1"
        Me.ButtonPad_Num1.UseVisualStyleBackColor = True
        '
        'ButtonPad_Num6
        '
        resources.ApplyResources(Me.ButtonPad_Num6, "ButtonPad_Num6")
        Me.ButtonPad_Num6.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num6.Name = "ButtonPad_Num6"
        Me.ButtonPad_Num6.UseVisualStyleBackColor = True
        '
        'ButtonPad_Num7
        '
        resources.ApplyResources(Me.ButtonPad_Num7, "ButtonPad_Num7")
        Me.ButtonPad_Num7.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num7.Name = "ButtonPad_Num7"
        Me.ButtonPad_Num7.UseVisualStyleBackColor = True
        '
        'ButtonPad_Num8
        '
        resources.ApplyResources(Me.ButtonPad_Num8, "ButtonPad_Num8")
        Me.ButtonPad_Num8.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num8.Name = "ButtonPad_Num8"
        Me.ButtonPad_Num8.UseVisualStyleBackColor = True
        '
        'ButtonPad_Num9
        '
        resources.ApplyResources(Me.ButtonPad_Num9, "ButtonPad_Num9")
        Me.ButtonPad_Num9.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num9.Name = "ButtonPad_Num9"
        Me.ButtonPad_Num9.UseVisualStyleBackColor = True
        '
        'ButtonPad_Num0
        '
        resources.ApplyResources(Me.ButtonPad_Num0, "ButtonPad_Num0")
        Me.ButtonPad_Num0.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num0.Name = "ButtonPad_Num0"
        Me.ButtonPad_Num0.UseVisualStyleBackColor = True
        '
        'ButtonPad_Space
        '
        resources.ApplyResources(Me.ButtonPad_Space, "ButtonPad_Space")
        Me.ButtonPad_Space.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Space.Name = "ButtonPad_Space"
        Me.ButtonPad_Space.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.GridColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.DataGridView1, "DataGridView1")
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'CityTextBox
        '
        resources.ApplyResources(Me.CityTextBox, "CityTextBox")
        Me.CityTextBox.ForeColor = System.Drawing.Color.MidnightBlue
        Me.CityTextBox.Name = "CityTextBox"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.CityTextBox)
        Me.TabPage1.Controls.Add(Me.TextBoxCif)
        Me.TabPage1.Controls.Add(Me.PostalCodeTextBox)
        Me.TabPage1.Controls.Add(Me.AdressTextBox)
        Me.TabPage1.Controls.Add(Me.CompanyNameTextBox)
        Me.TabPage1.Controls.Add(Me.PhoneTextBox)
        Me.TabPage1.Controls.Add(Label3)
        Me.TabPage1.Controls.Add(CompanyNameLabel)
        Me.TabPage1.Controls.Add(Label1)
        Me.TabPage1.Controls.Add(AddressLabel1)
        Me.TabPage1.Controls.Add(PostalCodeLabel)
        Me.TabPage1.Controls.Add(PhoneLabel)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Button1)
        Me.TabPage2.Controls.Add(Me.TextBoxSerch)
        Me.TabPage2.Controls.Add(Label4)
        Me.TabPage2.Controls.Add(Me.DataGridView1)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBoxSerch
        '
        resources.ApplyResources(Me.TextBoxSerch, "TextBoxSerch")
        Me.TextBoxSerch.ForeColor = System.Drawing.Color.DarkBlue
        Me.TextBoxSerch.Name = "TextBoxSerch"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.ButtonSaveRemark)
        Me.TabPage3.Controls.Add(Me.txtRemark)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'ButtonSaveRemark
        '
        resources.ApplyResources(Me.ButtonSaveRemark, "ButtonSaveRemark")
        Me.ButtonSaveRemark.Name = "ButtonSaveRemark"
        Me.ButtonSaveRemark.UseVisualStyleBackColor = True
        '
        'txtRemark
        '
        resources.ApplyResources(Me.txtRemark, "txtRemark")
        Me.txtRemark.Name = "txtRemark"
        '
        'ButtonClear
        '
        resources.ApplyResources(Me.ButtonClear, "ButtonClear")
        Me.ButtonClear.ForeColor = System.Drawing.Color.MidnightBlue
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.UseVisualStyleBackColor = True
        '
        'txtMessage
        '
        resources.ApplyResources(Me.txtMessage, "txtMessage")
        Me.txtMessage.ForeColor = System.Drawing.Color.Red
        Me.txtMessage.Name = "txtMessage"
        '
        'UcInvoiceInfo
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.ButtonClear)
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ButtonPrnInvoice)
        Me.Controls.Add(Me.LabelInvoiceID)
        Me.Controls.Add(Me.ButtonPad_Space)
        Me.Controls.Add(Me.ButtonPad_Point)
        Me.Controls.Add(Me.ButtonPad_Num6)
        Me.Controls.Add(Me.ButtonPad_Num0)
        Me.Controls.Add(Me.ButtonPad_Num1)
        Me.Controls.Add(Me.ButtonPad_Pie)
        Me.Controls.Add(Me.ButtonPad_Num2)
        Me.Controls.Add(Me.ButtonPad_Num5)
        Me.Controls.Add(Me.ButtonPad_Num3)
        Me.Controls.Add(Me.ButtonPad_Num7)
        Me.Controls.Add(Me.ButtonPad_Num4)
        Me.Controls.Add(Me.ButtonPad_Num8)
        Me.Controls.Add(Me.ButtonPad_Num9)
        Me.Controls.Add(Me.ButtonPad_Add)
        Me.Controls.Add(Me.ButtonPad_L)
        Me.Controls.Add(Me.ButtonPad_Enter2)
        Me.Controls.Add(Me.ButtonPad_M)
        Me.Controls.Add(Me.ButtonPad_V)
        Me.Controls.Add(Me.ButtonPad_B)
        Me.Controls.Add(Me.ButtonPad_N)
        Me.Controls.Add(Me.ButtonPad_Z)
        Me.Controls.Add(Me.ButtonPad_X)
        Me.Controls.Add(Me.ButtonPad_C)
        Me.Controls.Add(Me.ButtonPad_J)
        Me.Controls.Add(Me.ButtonPad_K)
        Me.Controls.Add(Me.ButtonPad_F)
        Me.Controls.Add(Me.ButtonPad_G)
        Me.Controls.Add(Me.ButtonPad_H)
        Me.Controls.Add(Me.ButtonPad_A)
        Me.Controls.Add(Me.ButtonPad_S)
        Me.Controls.Add(Me.ButtonPad_D)
        Me.Controls.Add(Me.ButtonPad_P)
        Me.Controls.Add(Me.ButtonPad_BS2)
        Me.Controls.Add(Me.ButtonPad_U)
        Me.Controls.Add(Me.ButtonPad_I)
        Me.Controls.Add(Me.ButtonPad_O)
        Me.Controls.Add(Me.ButtonPad_R)
        Me.Controls.Add(Me.ButtonPad_T)
        Me.Controls.Add(Me.ButtonPad_Y)
        Me.Controls.Add(Me.ButtonPad_Q)
        Me.Controls.Add(Me.ButtonPad_W)
        Me.Controls.Add(Me.ButtonPad_E)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Name = "UcInvoiceInfo"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonPad_Point As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Pie As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Add As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_L As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Enter2 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_M As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_V As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_B As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_N As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Z As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_X As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_C As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_J As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_K As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_F As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_G As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_H As System.Windows.Forms.Button
    Friend WithEvents TextBoxCif As System.Windows.Forms.TextBox
    Friend WithEvents AdressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CompanyNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PhoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PostalCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ButtonPad_A As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_S As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_D As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_P As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_BS2 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_U As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_I As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_O As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_R As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_T As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Y As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Q As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_W As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_E As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents LabelInvoiceID As System.Windows.Forms.Label
    Friend WithEvents ButtonPrnInvoice As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num5 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num4 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num3 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num2 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num1 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num6 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num7 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num8 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num9 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num0 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Space As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents CityTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBoxSerch As System.Windows.Forms.TextBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents txtRemark As System.Windows.Forms.TextBox
    Friend WithEvents ButtonSaveRemark As System.Windows.Forms.Button
    Friend WithEvents txtMessage As System.Windows.Forms.Label
    Friend WithEvents ButtonClear As System.Windows.Forms.Button
End Class
