<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UcOrderNumPad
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
        Me.page2_L_panel_flpNumPad = New System.Windows.Forms.FlowLayoutPanel()
        Me.Info = New System.Windows.Forms.Label()
        Me.TextBoxInput = New System.Windows.Forms.TextBox()
        Me.ButtonPad_BS = New System.Windows.Forms.Button()
        Me.ButtonPad_A = New System.Windows.Forms.Button()
        Me.ButtonPad_B = New System.Windows.Forms.Button()
        Me.ButtonPad_C = New System.Windows.Forms.Button()
        Me.ButtonPad_Num7 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num8 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num9 = New System.Windows.Forms.Button()
        Me.ButtonPad_Star = New System.Windows.Forms.Button()
        Me.ButtonPad_Num4 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num5 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num6 = New System.Windows.Forms.Button()
        Me.ButtonPad_Jia = New System.Windows.Forms.Button()
        Me.ButtonPad_Num1 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num2 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num3 = New System.Windows.Forms.Button()
        Me.ButtonPad_Jian = New System.Windows.Forms.Button()
        Me.ButtonPad_Num0 = New System.Windows.Forms.Button()
        Me.ButtonPad_Point = New System.Windows.Forms.Button()
        Me.ButtonPad_Enter = New System.Windows.Forms.Button()
        Me.page2_L_panel_flpNumPad.SuspendLayout()
        Me.SuspendLayout()
        '
        'page2_L_panel_flpNumPad
        '
        Me.page2_L_panel_flpNumPad.Controls.Add(Me.Info)
        Me.page2_L_panel_flpNumPad.Controls.Add(Me.TextBoxInput)
        Me.page2_L_panel_flpNumPad.Controls.Add(Me.ButtonPad_A)
        Me.page2_L_panel_flpNumPad.Controls.Add(Me.ButtonPad_B)
        Me.page2_L_panel_flpNumPad.Controls.Add(Me.ButtonPad_C)
        Me.page2_L_panel_flpNumPad.Controls.Add(Me.ButtonPad_BS)
        Me.page2_L_panel_flpNumPad.Controls.Add(Me.ButtonPad_Num7)
        Me.page2_L_panel_flpNumPad.Controls.Add(Me.ButtonPad_Num8)
        Me.page2_L_panel_flpNumPad.Controls.Add(Me.ButtonPad_Num9)
        Me.page2_L_panel_flpNumPad.Controls.Add(Me.ButtonPad_Star)
        Me.page2_L_panel_flpNumPad.Controls.Add(Me.ButtonPad_Num4)
        Me.page2_L_panel_flpNumPad.Controls.Add(Me.ButtonPad_Num5)
        Me.page2_L_panel_flpNumPad.Controls.Add(Me.ButtonPad_Num6)
        Me.page2_L_panel_flpNumPad.Controls.Add(Me.ButtonPad_Jia)
        Me.page2_L_panel_flpNumPad.Controls.Add(Me.ButtonPad_Num1)
        Me.page2_L_panel_flpNumPad.Controls.Add(Me.ButtonPad_Num2)
        Me.page2_L_panel_flpNumPad.Controls.Add(Me.ButtonPad_Num3)
        Me.page2_L_panel_flpNumPad.Controls.Add(Me.ButtonPad_Jian)
        Me.page2_L_panel_flpNumPad.Controls.Add(Me.ButtonPad_Num0)
        Me.page2_L_panel_flpNumPad.Controls.Add(Me.ButtonPad_Point)
        Me.page2_L_panel_flpNumPad.Controls.Add(Me.ButtonPad_Enter)
        Me.page2_L_panel_flpNumPad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.page2_L_panel_flpNumPad.Location = New System.Drawing.Point(0, 0)
        Me.page2_L_panel_flpNumPad.Name = "page2_L_panel_flpNumPad"
        Me.page2_L_panel_flpNumPad.Size = New System.Drawing.Size(226, 339)
        Me.page2_L_panel_flpNumPad.TabIndex = 11
        '
        'Info
        '
        Me.Info.ForeColor = System.Drawing.Color.ForestGreen
        Me.Info.Location = New System.Drawing.Point(3, 0)
        Me.Info.Name = "Info"
        Me.Info.Size = New System.Drawing.Size(218, 34)
        Me.Info.TabIndex = 153
        '
        'TextBoxInput
        '
        Me.TextBoxInput.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.TextBoxInput.Location = New System.Drawing.Point(5, 37)
        Me.TextBoxInput.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.TextBoxInput.Name = "TextBoxInput"
        Me.TextBoxInput.Size = New System.Drawing.Size(216, 29)
        Me.TextBoxInput.TabIndex = 16
        '
        'ButtonPad_BS
        '
        Me.ButtonPad_BS.BackColor = System.Drawing.Color.White
        Me.ButtonPad_BS.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonPad_BS.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPad_BS.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_BS.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_BS.Location = New System.Drawing.Point(171, 72)
        Me.ButtonPad_BS.Name = "ButtonPad_BS"
        Me.ButtonPad_BS.Size = New System.Drawing.Size(50, 34)
        Me.ButtonPad_BS.TabIndex = 152
        Me.ButtonPad_BS.Text = "←"
        Me.ButtonPad_BS.UseVisualStyleBackColor = False
        '
        'ButtonPad_A
        '
        Me.ButtonPad_A.BackColor = System.Drawing.Color.White
        Me.ButtonPad_A.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonPad_A.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPad_A.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_A.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_A.Location = New System.Drawing.Point(3, 72)
        Me.ButtonPad_A.Name = "ButtonPad_A"
        Me.ButtonPad_A.Size = New System.Drawing.Size(50, 34)
        Me.ButtonPad_A.TabIndex = 155
        Me.ButtonPad_A.Text = "A"
        Me.ButtonPad_A.UseVisualStyleBackColor = False
        '
        'ButtonPad_B
        '
        Me.ButtonPad_B.BackColor = System.Drawing.Color.White
        Me.ButtonPad_B.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonPad_B.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPad_B.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_B.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_B.Location = New System.Drawing.Point(59, 72)
        Me.ButtonPad_B.Name = "ButtonPad_B"
        Me.ButtonPad_B.Size = New System.Drawing.Size(50, 34)
        Me.ButtonPad_B.TabIndex = 156
        Me.ButtonPad_B.Text = "B"
        Me.ButtonPad_B.UseVisualStyleBackColor = False
        '
        'ButtonPad_C
        '
        Me.ButtonPad_C.BackColor = System.Drawing.Color.White
        Me.ButtonPad_C.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonPad_C.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPad_C.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_C.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_C.Location = New System.Drawing.Point(115, 72)
        Me.ButtonPad_C.Name = "ButtonPad_C"
        Me.ButtonPad_C.Size = New System.Drawing.Size(50, 34)
        Me.ButtonPad_C.TabIndex = 157
        Me.ButtonPad_C.Text = "C"
        Me.ButtonPad_C.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num7
        '
        Me.ButtonPad_Num7.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Num7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonPad_Num7.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Num7.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Num7.Location = New System.Drawing.Point(3, 112)
        Me.ButtonPad_Num7.Name = "ButtonPad_Num7"
        Me.ButtonPad_Num7.Size = New System.Drawing.Size(50, 50)
        Me.ButtonPad_Num7.TabIndex = 138
        Me.ButtonPad_Num7.Text = "7"
        Me.ButtonPad_Num7.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num8
        '
        Me.ButtonPad_Num8.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Num8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonPad_Num8.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Num8.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Num8.Location = New System.Drawing.Point(59, 112)
        Me.ButtonPad_Num8.Name = "ButtonPad_Num8"
        Me.ButtonPad_Num8.Size = New System.Drawing.Size(50, 50)
        Me.ButtonPad_Num8.TabIndex = 139
        Me.ButtonPad_Num8.Text = "8"
        Me.ButtonPad_Num8.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num9
        '
        Me.ButtonPad_Num9.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Num9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonPad_Num9.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Num9.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Num9.Location = New System.Drawing.Point(115, 112)
        Me.ButtonPad_Num9.Name = "ButtonPad_Num9"
        Me.ButtonPad_Num9.Size = New System.Drawing.Size(50, 50)
        Me.ButtonPad_Num9.TabIndex = 140
        Me.ButtonPad_Num9.Text = "9"
        Me.ButtonPad_Num9.UseVisualStyleBackColor = False
        '
        'ButtonPad_Star
        '
        Me.ButtonPad_Star.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Star.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonPad_Star.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Star.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Star.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Star.Location = New System.Drawing.Point(171, 112)
        Me.ButtonPad_Star.Name = "ButtonPad_Star"
        Me.ButtonPad_Star.Size = New System.Drawing.Size(50, 50)
        Me.ButtonPad_Star.TabIndex = 137
        Me.ButtonPad_Star.Text = "*"
        Me.ButtonPad_Star.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num4
        '
        Me.ButtonPad_Num4.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Num4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonPad_Num4.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Num4.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Num4.Location = New System.Drawing.Point(3, 168)
        Me.ButtonPad_Num4.Name = "ButtonPad_Num4"
        Me.ButtonPad_Num4.Size = New System.Drawing.Size(50, 50)
        Me.ButtonPad_Num4.TabIndex = 142
        Me.ButtonPad_Num4.Text = "4"
        Me.ButtonPad_Num4.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num5
        '
        Me.ButtonPad_Num5.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Num5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonPad_Num5.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Num5.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Num5.Location = New System.Drawing.Point(59, 168)
        Me.ButtonPad_Num5.Name = "ButtonPad_Num5"
        Me.ButtonPad_Num5.Size = New System.Drawing.Size(50, 50)
        Me.ButtonPad_Num5.TabIndex = 143
        Me.ButtonPad_Num5.Text = "5"
        Me.ButtonPad_Num5.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num6
        '
        Me.ButtonPad_Num6.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Num6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonPad_Num6.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Num6.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Num6.Location = New System.Drawing.Point(115, 168)
        Me.ButtonPad_Num6.Name = "ButtonPad_Num6"
        Me.ButtonPad_Num6.Size = New System.Drawing.Size(50, 50)
        Me.ButtonPad_Num6.TabIndex = 144
        Me.ButtonPad_Num6.Text = "6"
        Me.ButtonPad_Num6.UseVisualStyleBackColor = False
        '
        'ButtonPad_Jia
        '
        Me.ButtonPad_Jia.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Jia.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonPad_Jia.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Jia.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Jia.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Jia.Location = New System.Drawing.Point(171, 168)
        Me.ButtonPad_Jia.Name = "ButtonPad_Jia"
        Me.ButtonPad_Jia.Size = New System.Drawing.Size(50, 50)
        Me.ButtonPad_Jia.TabIndex = 145
        Me.ButtonPad_Jia.Text = "+"
        Me.ButtonPad_Jia.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num1
        '
        Me.ButtonPad_Num1.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Num1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonPad_Num1.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Num1.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Num1.Location = New System.Drawing.Point(3, 224)
        Me.ButtonPad_Num1.Name = "ButtonPad_Num1"
        Me.ButtonPad_Num1.Size = New System.Drawing.Size(50, 50)
        Me.ButtonPad_Num1.TabIndex = 146
        Me.ButtonPad_Num1.Text = "1"
        Me.ButtonPad_Num1.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num2
        '
        Me.ButtonPad_Num2.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Num2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonPad_Num2.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Num2.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Num2.Location = New System.Drawing.Point(59, 224)
        Me.ButtonPad_Num2.Name = "ButtonPad_Num2"
        Me.ButtonPad_Num2.Size = New System.Drawing.Size(50, 50)
        Me.ButtonPad_Num2.TabIndex = 147
        Me.ButtonPad_Num2.Text = "2"
        Me.ButtonPad_Num2.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num3
        '
        Me.ButtonPad_Num3.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Num3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonPad_Num3.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Num3.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Num3.Location = New System.Drawing.Point(115, 224)
        Me.ButtonPad_Num3.Name = "ButtonPad_Num3"
        Me.ButtonPad_Num3.Size = New System.Drawing.Size(50, 50)
        Me.ButtonPad_Num3.TabIndex = 148
        Me.ButtonPad_Num3.Text = "3"
        Me.ButtonPad_Num3.UseVisualStyleBackColor = False
        '
        'ButtonPad_Jian
        '
        Me.ButtonPad_Jian.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Jian.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonPad_Jian.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Jian.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Jian.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Jian.Location = New System.Drawing.Point(171, 224)
        Me.ButtonPad_Jian.Name = "ButtonPad_Jian"
        Me.ButtonPad_Jian.Size = New System.Drawing.Size(50, 50)
        Me.ButtonPad_Jian.TabIndex = 141
        Me.ButtonPad_Jian.Text = "-"
        Me.ButtonPad_Jian.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num0
        '
        Me.ButtonPad_Num0.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Num0.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonPad_Num0.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Num0.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num0.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Num0.Location = New System.Drawing.Point(3, 280)
        Me.ButtonPad_Num0.Name = "ButtonPad_Num0"
        Me.ButtonPad_Num0.Size = New System.Drawing.Size(50, 50)
        Me.ButtonPad_Num0.TabIndex = 150
        Me.ButtonPad_Num0.Text = "0"
        Me.ButtonPad_Num0.UseVisualStyleBackColor = False
        '
        'ButtonPad_Point
        '
        Me.ButtonPad_Point.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Point.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonPad_Point.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Point.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Point.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Point.Location = New System.Drawing.Point(59, 280)
        Me.ButtonPad_Point.Name = "ButtonPad_Point"
        Me.ButtonPad_Point.Size = New System.Drawing.Size(50, 50)
        Me.ButtonPad_Point.TabIndex = 151
        Me.ButtonPad_Point.Text = "."
        Me.ButtonPad_Point.UseVisualStyleBackColor = False
        '
        'ButtonPad_Enter
        '
        Me.ButtonPad_Enter.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Enter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonPad_Enter.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.ButtonPad_Enter.ForeColor = System.Drawing.Color.Green
        Me.ButtonPad_Enter.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Enter.Location = New System.Drawing.Point(115, 280)
        Me.ButtonPad_Enter.Name = "ButtonPad_Enter"
        Me.ButtonPad_Enter.Size = New System.Drawing.Size(106, 51)
        Me.ButtonPad_Enter.TabIndex = 149
        Me.ButtonPad_Enter.Text = "Enter"
        Me.ButtonPad_Enter.UseVisualStyleBackColor = False
        '
        'UcOrderNumPad
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.page2_L_panel_flpNumPad)
        Me.Name = "UcOrderNumPad"
        Me.Size = New System.Drawing.Size(226, 339)
        Me.page2_L_panel_flpNumPad.ResumeLayout(False)
        Me.page2_L_panel_flpNumPad.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents page2_L_panel_flpNumPad As FlowLayoutPanel
    Friend WithEvents TextBoxInput As TextBox
    Friend WithEvents ButtonPad_Jia As Button
    Friend WithEvents ButtonPad_Num0 As Button
    Friend WithEvents ButtonPad_Num9 As Button
    Friend WithEvents ButtonPad_Point As Button
    Friend WithEvents ButtonPad_Num1 As Button
    Friend WithEvents ButtonPad_Jian As Button
    Friend WithEvents ButtonPad_Num6 As Button
    Friend WithEvents ButtonPad_Num8 As Button
    Friend WithEvents ButtonPad_Enter As Button
    Friend WithEvents ButtonPad_Num2 As Button
    Friend WithEvents ButtonPad_BS As Button
    Friend WithEvents ButtonPad_Star As Button
    Friend WithEvents ButtonPad_Num4 As Button
    Friend WithEvents ButtonPad_Num5 As Button
    Friend WithEvents ButtonPad_Num7 As Button
    Friend WithEvents ButtonPad_Num3 As Button
    Friend WithEvents Info As Label
    Friend WithEvents ButtonPad_A As Button
    Friend WithEvents ButtonPad_B As Button
    Friend WithEvents ButtonPad_C As Button
End Class
