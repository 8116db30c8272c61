<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcLogin
    Inherits System.Windows.Forms.UserControl

    'Control reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ListBox1UserID = New System.Windows.Forms.ListBox()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ButtonPad_Num0 = New System.Windows.Forms.Button()
        Me.ButtonPad_Esc = New System.Windows.Forms.Button()
        Me.ButtonPad_Pie = New System.Windows.Forms.Button()
        Me.ButtonPad_Down = New System.Windows.Forms.Button()
        Me.ButtonPad_Star = New System.Windows.Forms.Button()
        Me.ButtonPad_Up = New System.Windows.Forms.Button()
        Me.ButtonPad_Num7 = New System.Windows.Forms.Button()
        Me.ButtonPad_BS = New System.Windows.Forms.Button()
        Me.ButtonPad_Num8 = New System.Windows.Forms.Button()
        Me.ButtonPad_Point = New System.Windows.Forms.Button()
        Me.ButtonPad_Num9 = New System.Windows.Forms.Button()
        Me.ButtonPad_Jian = New System.Windows.Forms.Button()
        Me.ButtonPad_Enter = New System.Windows.Forms.Button()
        Me.ButtonPad_Num4 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num3 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num5 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num2 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num6 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num1 = New System.Windows.Forms.Button()
        Me.ButtonPad_Jia = New System.Windows.Forms.Button()
        Me.OK = New System.Windows.Forms.Button()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.UsernameLabel = New System.Windows.Forms.Label()
        Me.LabelLeng = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBox1UserID
        '
        Me.ListBox1UserID.DisplayMember = "UserID"
        Me.ListBox1UserID.Font = New System.Drawing.Font("Verdana", 28.0!)
        Me.ListBox1UserID.ForeColor = System.Drawing.Color.SteelBlue
        Me.ListBox1UserID.FormattingEnabled = True
        Me.ListBox1UserID.ItemHeight = 45
        Me.ListBox1UserID.Location = New System.Drawing.Point(27, 63)
        Me.ListBox1UserID.Name = "ListBox1UserID"
        Me.ListBox1UserID.Size = New System.Drawing.Size(286, 319)
        Me.ListBox1UserID.TabIndex = 127
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Font = New System.Drawing.Font("宋体", 18.0!)
        Me.PasswordTextBox.Location = New System.Drawing.Point(399, 27)
        Me.PasswordTextBox.Name = "PasswordTextBox"
        Me.PasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordTextBox.Size = New System.Drawing.Size(166, 35)
        Me.PasswordTextBox.TabIndex = 122
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ButtonPad_Num0)
        Me.GroupBox2.Controls.Add(Me.ButtonPad_Esc)
        Me.GroupBox2.Controls.Add(Me.ButtonPad_Pie)
        Me.GroupBox2.Controls.Add(Me.ButtonPad_Down)
        Me.GroupBox2.Controls.Add(Me.ButtonPad_Star)
        Me.GroupBox2.Controls.Add(Me.ButtonPad_Up)
        Me.GroupBox2.Controls.Add(Me.ButtonPad_Num7)
        Me.GroupBox2.Controls.Add(Me.ButtonPad_BS)
        Me.GroupBox2.Controls.Add(Me.ButtonPad_Num8)
        Me.GroupBox2.Controls.Add(Me.ButtonPad_Point)
        Me.GroupBox2.Controls.Add(Me.ButtonPad_Num9)
        Me.GroupBox2.Controls.Add(Me.ButtonPad_Jian)
        Me.GroupBox2.Controls.Add(Me.ButtonPad_Enter)
        Me.GroupBox2.Controls.Add(Me.ButtonPad_Num4)
        Me.GroupBox2.Controls.Add(Me.ButtonPad_Num3)
        Me.GroupBox2.Controls.Add(Me.ButtonPad_Num5)
        Me.GroupBox2.Controls.Add(Me.ButtonPad_Num2)
        Me.GroupBox2.Controls.Add(Me.ButtonPad_Num6)
        Me.GroupBox2.Controls.Add(Me.ButtonPad_Num1)
        Me.GroupBox2.Controls.Add(Me.ButtonPad_Jia)
        Me.GroupBox2.Location = New System.Drawing.Point(332, 64)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(319, 317)
        Me.GroupBox2.TabIndex = 125
        Me.GroupBox2.TabStop = False
        '
        'ButtonPad_Num0
        '
        Me.ButtonPad_Num0.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Num0.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num0.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Num0.Location = New System.Drawing.Point(5, 251)
        Me.ButtonPad_Num0.Name = "ButtonPad_Num0"
        Me.ButtonPad_Num0.Size = New System.Drawing.Size(120, 60)
        Me.ButtonPad_Num0.TabIndex = 112
        Me.ButtonPad_Num0.Text = "0"
        Me.ButtonPad_Num0.UseVisualStyleBackColor = True
        '
        'ButtonPad_Esc
        '
        Me.ButtonPad_Esc.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.ButtonPad_Esc.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Esc.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Esc.Location = New System.Drawing.Point(5, 11)
        Me.ButtonPad_Esc.Name = "ButtonPad_Esc"
        Me.ButtonPad_Esc.Size = New System.Drawing.Size(60, 60)
        Me.ButtonPad_Esc.TabIndex = 97
        Me.ButtonPad_Esc.Text = "ESC"
        Me.ButtonPad_Esc.UseVisualStyleBackColor = True
        '
        'ButtonPad_Pie
        '
        Me.ButtonPad_Pie.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Pie.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Pie.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Pie.Location = New System.Drawing.Point(65, 11)
        Me.ButtonPad_Pie.Name = "ButtonPad_Pie"
        Me.ButtonPad_Pie.Size = New System.Drawing.Size(60, 60)
        Me.ButtonPad_Pie.TabIndex = 98
        Me.ButtonPad_Pie.Text = "/"
        Me.ButtonPad_Pie.UseVisualStyleBackColor = True
        '
        'ButtonPad_Down
        '
        Me.ButtonPad_Down.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Down.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Down.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Down.Location = New System.Drawing.Point(245, 131)
        Me.ButtonPad_Down.Name = "ButtonPad_Down"
        Me.ButtonPad_Down.Size = New System.Drawing.Size(60, 60)
        Me.ButtonPad_Down.TabIndex = 116
        Me.ButtonPad_Down.Text = "↓"
        Me.ButtonPad_Down.UseVisualStyleBackColor = True
        '
        'ButtonPad_Star
        '
        Me.ButtonPad_Star.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Star.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Star.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Star.Location = New System.Drawing.Point(125, 11)
        Me.ButtonPad_Star.Name = "ButtonPad_Star"
        Me.ButtonPad_Star.Size = New System.Drawing.Size(60, 60)
        Me.ButtonPad_Star.TabIndex = 99
        Me.ButtonPad_Star.Text = "*"
        Me.ButtonPad_Star.UseVisualStyleBackColor = True
        '
        'ButtonPad_Up
        '
        Me.ButtonPad_Up.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Up.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Up.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Up.Location = New System.Drawing.Point(245, 71)
        Me.ButtonPad_Up.Name = "ButtonPad_Up"
        Me.ButtonPad_Up.Size = New System.Drawing.Size(60, 60)
        Me.ButtonPad_Up.TabIndex = 115
        Me.ButtonPad_Up.Text = "↑"
        Me.ButtonPad_Up.UseVisualStyleBackColor = True
        '
        'ButtonPad_Num7
        '
        Me.ButtonPad_Num7.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Num7.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Num7.Location = New System.Drawing.Point(5, 71)
        Me.ButtonPad_Num7.Name = "ButtonPad_Num7"
        Me.ButtonPad_Num7.Size = New System.Drawing.Size(60, 60)
        Me.ButtonPad_Num7.TabIndex = 100
        Me.ButtonPad_Num7.Text = "7"
        Me.ButtonPad_Num7.UseVisualStyleBackColor = True
        '
        'ButtonPad_BS
        '
        Me.ButtonPad_BS.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_BS.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_BS.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_BS.Location = New System.Drawing.Point(245, 11)
        Me.ButtonPad_BS.Name = "ButtonPad_BS"
        Me.ButtonPad_BS.Size = New System.Drawing.Size(60, 60)
        Me.ButtonPad_BS.TabIndex = 114
        Me.ButtonPad_BS.Text = "←"
        Me.ButtonPad_BS.UseVisualStyleBackColor = True
        '
        'ButtonPad_Num8
        '
        Me.ButtonPad_Num8.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Num8.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Num8.Location = New System.Drawing.Point(65, 71)
        Me.ButtonPad_Num8.Name = "ButtonPad_Num8"
        Me.ButtonPad_Num8.Size = New System.Drawing.Size(60, 60)
        Me.ButtonPad_Num8.TabIndex = 101
        Me.ButtonPad_Num8.Text = "8"
        Me.ButtonPad_Num8.UseVisualStyleBackColor = True
        '
        'ButtonPad_Point
        '
        Me.ButtonPad_Point.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Point.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Point.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Point.Location = New System.Drawing.Point(125, 251)
        Me.ButtonPad_Point.Name = "ButtonPad_Point"
        Me.ButtonPad_Point.Size = New System.Drawing.Size(60, 60)
        Me.ButtonPad_Point.TabIndex = 113
        Me.ButtonPad_Point.Text = "."
        Me.ButtonPad_Point.UseVisualStyleBackColor = True
        '
        'ButtonPad_Num9
        '
        Me.ButtonPad_Num9.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Num9.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Num9.Location = New System.Drawing.Point(125, 71)
        Me.ButtonPad_Num9.Name = "ButtonPad_Num9"
        Me.ButtonPad_Num9.Size = New System.Drawing.Size(60, 60)
        Me.ButtonPad_Num9.TabIndex = 102
        Me.ButtonPad_Num9.Text = "9"
        Me.ButtonPad_Num9.UseVisualStyleBackColor = True
        '
        'ButtonPad_Jian
        '
        Me.ButtonPad_Jian.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Jian.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Jian.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Jian.Location = New System.Drawing.Point(185, 11)
        Me.ButtonPad_Jian.Name = "ButtonPad_Jian"
        Me.ButtonPad_Jian.Size = New System.Drawing.Size(60, 60)
        Me.ButtonPad_Jian.TabIndex = 103
        Me.ButtonPad_Jian.Text = "-"
        Me.ButtonPad_Jian.UseVisualStyleBackColor = True
        '
        'ButtonPad_Enter
        '
        Me.ButtonPad_Enter.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.ButtonPad_Enter.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Enter.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Enter.Location = New System.Drawing.Point(185, 191)
        Me.ButtonPad_Enter.Name = "ButtonPad_Enter"
        Me.ButtonPad_Enter.Size = New System.Drawing.Size(120, 120)
        Me.ButtonPad_Enter.TabIndex = 111
        Me.ButtonPad_Enter.Text = "Enter"
        Me.ButtonPad_Enter.UseVisualStyleBackColor = True
        '
        'ButtonPad_Num4
        '
        Me.ButtonPad_Num4.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Num4.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Num4.Location = New System.Drawing.Point(5, 131)
        Me.ButtonPad_Num4.Name = "ButtonPad_Num4"
        Me.ButtonPad_Num4.Size = New System.Drawing.Size(60, 60)
        Me.ButtonPad_Num4.TabIndex = 104
        Me.ButtonPad_Num4.Text = "4"
        Me.ButtonPad_Num4.UseVisualStyleBackColor = True
        '
        'ButtonPad_Num3
        '
        Me.ButtonPad_Num3.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Num3.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Num3.Location = New System.Drawing.Point(125, 191)
        Me.ButtonPad_Num3.Name = "ButtonPad_Num3"
        Me.ButtonPad_Num3.Size = New System.Drawing.Size(60, 60)
        Me.ButtonPad_Num3.TabIndex = 110
        Me.ButtonPad_Num3.Text = "3"
        Me.ButtonPad_Num3.UseVisualStyleBackColor = True
        '
        'ButtonPad_Num5
        '
        Me.ButtonPad_Num5.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Num5.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Num5.Location = New System.Drawing.Point(65, 131)
        Me.ButtonPad_Num5.Name = "ButtonPad_Num5"
        Me.ButtonPad_Num5.Size = New System.Drawing.Size(60, 60)
        Me.ButtonPad_Num5.TabIndex = 105
        Me.ButtonPad_Num5.Text = "5"
        Me.ButtonPad_Num5.UseVisualStyleBackColor = True
        '
        'ButtonPad_Num2
        '
        Me.ButtonPad_Num2.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Num2.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Num2.Location = New System.Drawing.Point(65, 191)
        Me.ButtonPad_Num2.Name = "ButtonPad_Num2"
        Me.ButtonPad_Num2.Size = New System.Drawing.Size(60, 60)
        Me.ButtonPad_Num2.TabIndex = 109
        Me.ButtonPad_Num2.Text = "2"
        Me.ButtonPad_Num2.UseVisualStyleBackColor = True
        '
        'ButtonPad_Num6
        '
        Me.ButtonPad_Num6.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Num6.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Num6.Location = New System.Drawing.Point(125, 131)
        Me.ButtonPad_Num6.Name = "ButtonPad_Num6"
        Me.ButtonPad_Num6.Size = New System.Drawing.Size(60, 60)
        Me.ButtonPad_Num6.TabIndex = 106
        Me.ButtonPad_Num6.Text = "6"
        Me.ButtonPad_Num6.UseVisualStyleBackColor = True
        '
        'ButtonPad_Num1
        '
        Me.ButtonPad_Num1.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Num1.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Num1.Location = New System.Drawing.Point(5, 191)
        Me.ButtonPad_Num1.Name = "ButtonPad_Num1"
        Me.ButtonPad_Num1.Size = New System.Drawing.Size(60, 60)
        Me.ButtonPad_Num1.TabIndex = 108
        Me.ButtonPad_Num1.Text = "1"
        Me.ButtonPad_Num1.UseVisualStyleBackColor = True
        '
        'ButtonPad_Jia
        '
        Me.ButtonPad_Jia.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Jia.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Jia.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Jia.Location = New System.Drawing.Point(185, 71)
        Me.ButtonPad_Jia.Name = "ButtonPad_Jia"
        Me.ButtonPad_Jia.Size = New System.Drawing.Size(60, 120)
        Me.ButtonPad_Jia.TabIndex = 107
        Me.ButtonPad_Jia.Text = "+"
        Me.ButtonPad_Jia.UseVisualStyleBackColor = True
        '
        'OK
        '
        Me.OK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.OK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.OK.Location = New System.Drawing.Point(580, 26)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(71, 37)
        Me.OK.TabIndex = 123
        Me.OK.Text = "确定(&O)"
        '
        'PasswordLabel
        '
        Me.PasswordLabel.BackColor = System.Drawing.Color.Transparent
        Me.PasswordLabel.Font = New System.Drawing.Font("宋体", 18.0!)
        Me.PasswordLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PasswordLabel.Location = New System.Drawing.Point(331, 27)
        Me.PasswordLabel.Name = "PasswordLabel"
        Me.PasswordLabel.Size = New System.Drawing.Size(75, 34)
        Me.PasswordLabel.TabIndex = 124
        Me.PasswordLabel.Text = "密码(&P)"
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UsernameLabel
        '
        Me.UsernameLabel.BackColor = System.Drawing.Color.Transparent
        Me.UsernameLabel.Font = New System.Drawing.Font("宋体", 18.0!)
        Me.UsernameLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UsernameLabel.Location = New System.Drawing.Point(27, 31)
        Me.UsernameLabel.Name = "UsernameLabel"
        Me.UsernameLabel.Size = New System.Drawing.Size(115, 27)
        Me.UsernameLabel.TabIndex = 121
        Me.UsernameLabel.Text = "用户名(&U)"
        Me.UsernameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelLeng
        '
        Me.LabelLeng.AutoSize = True
        Me.LabelLeng.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.LabelLeng.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelLeng.Location = New System.Drawing.Point(29, 385)
        Me.LabelLeng.Name = "LabelLeng"
        Me.LabelLeng.Size = New System.Drawing.Size(41, 12)
        Me.LabelLeng.TabIndex = 126
        Me.LabelLeng.Text = "Lengua"
        '
        'UcLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ListBox1UserID)
        Me.Controls.Add(Me.PasswordTextBox)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.PasswordLabel)
        Me.Controls.Add(Me.UsernameLabel)
        Me.Controls.Add(Me.LabelLeng)
        Me.Name = "UcLogin"
        Me.Size = New System.Drawing.Size(678, 423)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListBox1UserID As System.Windows.Forms.ListBox
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonPad_Num0 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Esc As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Pie As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Down As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Star As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Up As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num7 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_BS As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num8 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Point As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num9 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Jian As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Enter As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num4 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num3 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num5 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num2 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num6 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Num1 As System.Windows.Forms.Button
    Friend WithEvents ButtonPad_Jia As System.Windows.Forms.Button
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents UsernameLabel As System.Windows.Forms.Label
    Friend WithEvents LabelLeng As System.Windows.Forms.Label

End Class
