<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcPay
    Inherits System.Windows.Forms.UserControl

    'Form 重写 Dispose，以清理组件列表。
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UcPay))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.ButtonPad_Esc = New System.Windows.Forms.Button()
        Me.ButtonPad_Jia = New System.Windows.Forms.Button()
        Me.ButtonPad_Num0 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num9 = New System.Windows.Forms.Button()
        Me.ButtonPad_Point = New System.Windows.Forms.Button()
        Me.ButtonPad_Num1 = New System.Windows.Forms.Button()
        Me.ButtonPad_Jian = New System.Windows.Forms.Button()
        Me.ButtonPad_Num6 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num8 = New System.Windows.Forms.Button()
        Me.ButtonPad_Down = New System.Windows.Forms.Button()
        Me.ButtonPad_Enter = New System.Windows.Forms.Button()
        Me.ButtonPad_Num2 = New System.Windows.Forms.Button()
        Me.ButtonPad_BS = New System.Windows.Forms.Button()
        Me.ButtonPad_Star = New System.Windows.Forms.Button()
        Me.ButtonPad_Num4 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num5 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num7 = New System.Windows.Forms.Button()
        Me.ButtonPad_Up = New System.Windows.Forms.Button()
        Me.ButtonPad_Num3 = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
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
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.CheckBoxPrn = New System.Windows.Forms.CheckBox()
        Me.PanelPay = New System.Windows.Forms.Panel()
        Me.ButtonPayCancel = New System.Windows.Forms.Button()
        Me.ButtonPayOk = New System.Windows.Forms.Button()
        Me.PanelPayCtrl = New System.Windows.Forms.Panel()
        Me.TextBoxVouchers = New System.Windows.Forms.TextBox()
        Me.LabelVouchers = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabelVISA = New System.Windows.Forms.Label()
        Me.TextBoxVISA = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBoxTTOTAL = New System.Windows.Forms.TextBox()
        Me.TextBoxOthers = New System.Windows.Forms.TextBox()
        Me.TextBoxChange = New System.Windows.Forms.TextBox()
        Me.LabelOthers = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabelCash = New System.Windows.Forms.Label()
        Me.TextBoxCash = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxNeedPay = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TimerCdown = New System.Windows.Forms.Timer(Me.components)
        Me.TimerHide = New System.Windows.Forms.Timer(Me.components)
        Me.LabelInfo = New System.Windows.Forms.Label()
        Me.TimerFocus = New System.Windows.Forms.Timer(Me.components)
        Me.ButtonHide = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.PanelPay.SuspendLayout()
        Me.PanelPayCtrl.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.ButtonPad_Esc)
        Me.TabPage3.Controls.Add(Me.ButtonPad_Jia)
        Me.TabPage3.Controls.Add(Me.ButtonPad_Num0)
        Me.TabPage3.Controls.Add(Me.ButtonPad_Num9)
        Me.TabPage3.Controls.Add(Me.ButtonPad_Point)
        Me.TabPage3.Controls.Add(Me.ButtonPad_Num1)
        Me.TabPage3.Controls.Add(Me.ButtonPad_Jian)
        Me.TabPage3.Controls.Add(Me.ButtonPad_Num6)
        Me.TabPage3.Controls.Add(Me.ButtonPad_Num8)
        Me.TabPage3.Controls.Add(Me.ButtonPad_Down)
        Me.TabPage3.Controls.Add(Me.ButtonPad_Enter)
        Me.TabPage3.Controls.Add(Me.ButtonPad_Num2)
        Me.TabPage3.Controls.Add(Me.ButtonPad_BS)
        Me.TabPage3.Controls.Add(Me.ButtonPad_Star)
        Me.TabPage3.Controls.Add(Me.ButtonPad_Num4)
        Me.TabPage3.Controls.Add(Me.ButtonPad_Num5)
        Me.TabPage3.Controls.Add(Me.ButtonPad_Num7)
        Me.TabPage3.Controls.Add(Me.ButtonPad_Up)
        Me.TabPage3.Controls.Add(Me.ButtonPad_Num3)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'ButtonPad_Esc
        '
        Me.ButtonPad_Esc.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ButtonPad_Esc, "ButtonPad_Esc")
        Me.ButtonPad_Esc.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Esc.Name = "ButtonPad_Esc"
        Me.ButtonPad_Esc.UseVisualStyleBackColor = False
        '
        'ButtonPad_Jia
        '
        Me.ButtonPad_Jia.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ButtonPad_Jia, "ButtonPad_Jia")
        Me.ButtonPad_Jia.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Jia.Name = "ButtonPad_Jia"
        Me.ButtonPad_Jia.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num0
        '
        Me.ButtonPad_Num0.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ButtonPad_Num0, "ButtonPad_Num0")
        Me.ButtonPad_Num0.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num0.Name = "ButtonPad_Num0"
        Me.ButtonPad_Num0.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num9
        '
        Me.ButtonPad_Num9.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ButtonPad_Num9, "ButtonPad_Num9")
        Me.ButtonPad_Num9.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num9.Name = "ButtonPad_Num9"
        Me.ButtonPad_Num9.UseVisualStyleBackColor = False
        '
        'ButtonPad_Point
        '
        Me.ButtonPad_Point.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ButtonPad_Point, "ButtonPad_Point")
        Me.ButtonPad_Point.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Point.Name = "ButtonPad_Point"
        Me.ButtonPad_Point.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num1
        '
        Me.ButtonPad_Num1.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ButtonPad_Num1, "ButtonPad_Num1")
        Me.ButtonPad_Num1.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num1.Name = "ButtonPad_Num1"
        Me.ButtonPad_Num1.UseVisualStyleBackColor = False
        '
        'ButtonPad_Jian
        '
        Me.ButtonPad_Jian.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ButtonPad_Jian, "ButtonPad_Jian")
        Me.ButtonPad_Jian.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Jian.Name = "ButtonPad_Jian"
        Me.ButtonPad_Jian.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num6
        '
        Me.ButtonPad_Num6.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ButtonPad_Num6, "ButtonPad_Num6")
        Me.ButtonPad_Num6.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num6.Name = "ButtonPad_Num6"
        Me.ButtonPad_Num6.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num8
        '
        Me.ButtonPad_Num8.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ButtonPad_Num8, "ButtonPad_Num8")
        Me.ButtonPad_Num8.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num8.Name = "ButtonPad_Num8"
        Me.ButtonPad_Num8.UseVisualStyleBackColor = False
        '
        'ButtonPad_Down
        '
        Me.ButtonPad_Down.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ButtonPad_Down, "ButtonPad_Down")
        Me.ButtonPad_Down.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Down.Name = "ButtonPad_Down"
        Me.ButtonPad_Down.UseVisualStyleBackColor = False
        '
        'ButtonPad_Enter
        '
        Me.ButtonPad_Enter.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ButtonPad_Enter, "ButtonPad_Enter")
        Me.ButtonPad_Enter.ForeColor = System.Drawing.Color.Green
        Me.ButtonPad_Enter.Name = "ButtonPad_Enter"
        Me.ButtonPad_Enter.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num2
        '
        Me.ButtonPad_Num2.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ButtonPad_Num2, "ButtonPad_Num2")
        Me.ButtonPad_Num2.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num2.Name = "ButtonPad_Num2"
        Me.ButtonPad_Num2.UseVisualStyleBackColor = False
        '
        'ButtonPad_BS
        '
        Me.ButtonPad_BS.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ButtonPad_BS, "ButtonPad_BS")
        Me.ButtonPad_BS.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_BS.Name = "ButtonPad_BS"
        Me.ButtonPad_BS.UseVisualStyleBackColor = False
        '
        'ButtonPad_Star
        '
        Me.ButtonPad_Star.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ButtonPad_Star, "ButtonPad_Star")
        Me.ButtonPad_Star.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Star.Name = "ButtonPad_Star"
        Me.ButtonPad_Star.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num4
        '
        Me.ButtonPad_Num4.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ButtonPad_Num4, "ButtonPad_Num4")
        Me.ButtonPad_Num4.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num4.Name = "ButtonPad_Num4"
        Me.ButtonPad_Num4.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num5
        '
        Me.ButtonPad_Num5.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ButtonPad_Num5, "ButtonPad_Num5")
        Me.ButtonPad_Num5.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num5.Name = "ButtonPad_Num5"
        Me.ButtonPad_Num5.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num7
        '
        Me.ButtonPad_Num7.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ButtonPad_Num7, "ButtonPad_Num7")
        Me.ButtonPad_Num7.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num7.Name = "ButtonPad_Num7"
        Me.ButtonPad_Num7.UseVisualStyleBackColor = False
        '
        'ButtonPad_Up
        '
        Me.ButtonPad_Up.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ButtonPad_Up, "ButtonPad_Up")
        Me.ButtonPad_Up.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Up.Name = "ButtonPad_Up"
        Me.ButtonPad_Up.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num3
        '
        Me.ButtonPad_Num3.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ButtonPad_Num3, "ButtonPad_Num3")
        Me.ButtonPad_Num3.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num3.Name = "ButtonPad_Num3"
        Me.ButtonPad_Num3.UseVisualStyleBackColor = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.ButtonPad_L)
        Me.TabPage2.Controls.Add(Me.ButtonPad_Enter2)
        Me.TabPage2.Controls.Add(Me.ButtonPad_M)
        Me.TabPage2.Controls.Add(Me.ButtonPad_V)
        Me.TabPage2.Controls.Add(Me.ButtonPad_B)
        Me.TabPage2.Controls.Add(Me.ButtonPad_N)
        Me.TabPage2.Controls.Add(Me.ButtonPad_Z)
        Me.TabPage2.Controls.Add(Me.ButtonPad_X)
        Me.TabPage2.Controls.Add(Me.ButtonPad_C)
        Me.TabPage2.Controls.Add(Me.ButtonPad_J)
        Me.TabPage2.Controls.Add(Me.ButtonPad_K)
        Me.TabPage2.Controls.Add(Me.ButtonPad_F)
        Me.TabPage2.Controls.Add(Me.ButtonPad_G)
        Me.TabPage2.Controls.Add(Me.ButtonPad_H)
        Me.TabPage2.Controls.Add(Me.ButtonPad_A)
        Me.TabPage2.Controls.Add(Me.ButtonPad_S)
        Me.TabPage2.Controls.Add(Me.ButtonPad_D)
        Me.TabPage2.Controls.Add(Me.ButtonPad_P)
        Me.TabPage2.Controls.Add(Me.ButtonPad_BS2)
        Me.TabPage2.Controls.Add(Me.ButtonPad_U)
        Me.TabPage2.Controls.Add(Me.ButtonPad_I)
        Me.TabPage2.Controls.Add(Me.ButtonPad_O)
        Me.TabPage2.Controls.Add(Me.ButtonPad_R)
        Me.TabPage2.Controls.Add(Me.ButtonPad_T)
        Me.TabPage2.Controls.Add(Me.ButtonPad_Y)
        Me.TabPage2.Controls.Add(Me.ButtonPad_Q)
        Me.TabPage2.Controls.Add(Me.ButtonPad_W)
        Me.TabPage2.Controls.Add(Me.ButtonPad_E)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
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
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.CheckBoxPrn)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'CheckBoxPrn
        '
        resources.ApplyResources(Me.CheckBoxPrn, "CheckBoxPrn")
        Me.CheckBoxPrn.Name = "CheckBoxPrn"
        Me.CheckBoxPrn.UseVisualStyleBackColor = True
        '
        'PanelPay
        '
        resources.ApplyResources(Me.PanelPay, "PanelPay")
        Me.PanelPay.BackColor = System.Drawing.Color.White
        Me.PanelPay.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelPay.Controls.Add(Me.ButtonPayCancel)
        Me.PanelPay.Controls.Add(Me.ButtonPayOk)
        Me.PanelPay.Controls.Add(Me.PanelPayCtrl)
        Me.PanelPay.Controls.Add(Me.Label1)
        Me.PanelPay.Name = "PanelPay"
        '
        'ButtonPayCancel
        '
        Me.ButtonPayCancel.BackColor = System.Drawing.SystemColors.InactiveBorder
        resources.ApplyResources(Me.ButtonPayCancel, "ButtonPayCancel")
        Me.ButtonPayCancel.ForeColor = System.Drawing.Color.Chocolate
        Me.ButtonPayCancel.Name = "ButtonPayCancel"
        Me.ButtonPayCancel.UseVisualStyleBackColor = False
        '
        'ButtonPayOk
        '
        Me.ButtonPayOk.BackColor = System.Drawing.SystemColors.InactiveBorder
        resources.ApplyResources(Me.ButtonPayOk, "ButtonPayOk")
        Me.ButtonPayOk.ForeColor = System.Drawing.Color.Chocolate
        Me.ButtonPayOk.Name = "ButtonPayOk"
        Me.ButtonPayOk.UseVisualStyleBackColor = False
        '
        'PanelPayCtrl
        '
        Me.PanelPayCtrl.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.PanelPayCtrl, "PanelPayCtrl")
        Me.PanelPayCtrl.Controls.Add(Me.TextBoxVouchers)
        Me.PanelPayCtrl.Controls.Add(Me.LabelVouchers)
        Me.PanelPayCtrl.Controls.Add(Me.Label5)
        Me.PanelPayCtrl.Controls.Add(Me.LabelVISA)
        Me.PanelPayCtrl.Controls.Add(Me.TextBoxVISA)
        Me.PanelPayCtrl.Controls.Add(Me.Label12)
        Me.PanelPayCtrl.Controls.Add(Me.TextBoxTTOTAL)
        Me.PanelPayCtrl.Controls.Add(Me.TextBoxOthers)
        Me.PanelPayCtrl.Controls.Add(Me.TextBoxChange)
        Me.PanelPayCtrl.Controls.Add(Me.LabelOthers)
        Me.PanelPayCtrl.Controls.Add(Me.Label4)
        Me.PanelPayCtrl.Controls.Add(Me.LabelCash)
        Me.PanelPayCtrl.Controls.Add(Me.TextBoxCash)
        Me.PanelPayCtrl.Controls.Add(Me.Label2)
        Me.PanelPayCtrl.Controls.Add(Me.TextBoxNeedPay)
        Me.PanelPayCtrl.Name = "PanelPayCtrl"
        '
        'TextBoxVouchers
        '
        resources.ApplyResources(Me.TextBoxVouchers, "TextBoxVouchers")
        Me.TextBoxVouchers.Name = "TextBoxVouchers"
        '
        'LabelVouchers
        '
        Me.LabelVouchers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.LabelVouchers, "LabelVouchers")
        Me.LabelVouchers.Name = "LabelVouchers"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'LabelVISA
        '
        Me.LabelVISA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.LabelVISA, "LabelVISA")
        Me.LabelVISA.Name = "LabelVISA"
        '
        'TextBoxVISA
        '
        resources.ApplyResources(Me.TextBoxVISA, "TextBoxVISA")
        Me.TextBoxVISA.Name = "TextBoxVISA"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'TextBoxTTOTAL
        '
        resources.ApplyResources(Me.TextBoxTTOTAL, "TextBoxTTOTAL")
        Me.TextBoxTTOTAL.Name = "TextBoxTTOTAL"
        Me.TextBoxTTOTAL.ReadOnly = True
        Me.TextBoxTTOTAL.TabStop = False
        '
        'TextBoxOthers
        '
        resources.ApplyResources(Me.TextBoxOthers, "TextBoxOthers")
        Me.TextBoxOthers.Name = "TextBoxOthers"
        '
        'TextBoxChange
        '
        resources.ApplyResources(Me.TextBoxChange, "TextBoxChange")
        Me.TextBoxChange.Name = "TextBoxChange"
        Me.TextBoxChange.ReadOnly = True
        Me.TextBoxChange.TabStop = False
        '
        'LabelOthers
        '
        Me.LabelOthers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.LabelOthers, "LabelOthers")
        Me.LabelOthers.Name = "LabelOthers"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'LabelCash
        '
        Me.LabelCash.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.LabelCash, "LabelCash")
        Me.LabelCash.Name = "LabelCash"
        '
        'TextBoxCash
        '
        resources.ApplyResources(Me.TextBoxCash, "TextBoxCash")
        Me.TextBoxCash.Name = "TextBoxCash"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'TextBoxNeedPay
        '
        resources.ApplyResources(Me.TextBoxNeedPay, "TextBoxNeedPay")
        Me.TextBoxNeedPay.Name = "TextBoxNeedPay"
        Me.TextBoxNeedPay.ReadOnly = True
        Me.TextBoxNeedPay.TabStop = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Name = "Label1"
        '
        'TimerCdown
        '
        Me.TimerCdown.Interval = 1000
        '
        'TimerHide
        '
        Me.TimerHide.Interval = 8000
        '
        'LabelInfo
        '
        Me.LabelInfo.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.LabelInfo, "LabelInfo")
        Me.LabelInfo.Name = "LabelInfo"
        '
        'TimerFocus
        '
        '
        'ButtonHide
        '
        Me.ButtonHide.BackColor = System.Drawing.SystemColors.InactiveBorder
        resources.ApplyResources(Me.ButtonHide, "ButtonHide")
        Me.ButtonHide.ForeColor = System.Drawing.Color.Chocolate
        Me.ButtonHide.Name = "ButtonHide"
        Me.ButtonHide.UseVisualStyleBackColor = False
        '
        'UcPay
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Tomato
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.ButtonHide)
        Me.Controls.Add(Me.LabelInfo)
        Me.Controls.Add(Me.PanelPay)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "UcPay"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.PanelPay.ResumeLayout(False)
        Me.PanelPay.PerformLayout()
        Me.PanelPayCtrl.ResumeLayout(False)
        Me.PanelPayCtrl.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents ButtonPad_Esc As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Jia As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num0 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num9 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Point As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num1 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Jian As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num6 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num8 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Down As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Enter As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num2 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_BS As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Star As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num4 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num5 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num7 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Up As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num3 As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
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
    Friend WithEvents PanelPay As System.Windows.Forms.Panel
    Friend WithEvents ButtonPayCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonPayOk As System.Windows.Forms.Button
    Friend WithEvents PanelPayCtrl As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LabelVISA As System.Windows.Forms.Label
    Friend WithEvents TextBoxVISA As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBoxTTOTAL As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxOthers As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxChange As System.Windows.Forms.TextBox
    Friend WithEvents LabelOthers As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LabelCash As System.Windows.Forms.Label
    Friend WithEvents TextBoxCash As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxNeedPay As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TimerCdown As System.Windows.Forms.Timer
    Friend WithEvents TimerHide As System.Windows.Forms.Timer
    Friend WithEvents LabelInfo As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents CheckBoxPrn As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxVouchers As System.Windows.Forms.TextBox
    Friend WithEvents LabelVouchers As System.Windows.Forms.Label
    Friend WithEvents TimerFocus As System.Windows.Forms.Timer

    Friend WithEvents ButtonHide As System.Windows.Forms.Button
End Class
