<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcKeyboard
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonPad_DouHao = New System.Windows.Forms.Button()
        Me.ButtonPad_Esc = New System.Windows.Forms.Button()
        Me.TextBoxInput = New System.Windows.Forms.TextBox()
        Me.ButtonPad_Num2 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num3 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num4 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num5 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num6 = New System.Windows.Forms.Button()
        Me.ButtonPad_Pie = New System.Windows.Forms.Button()
        Me.ButtonPad_Q = New System.Windows.Forms.Button()
        Me.ButtonPad_P = New System.Windows.Forms.Button()
        Me.ButtonPad_W = New System.Windows.Forms.Button()
        Me.ButtonPad_E = New System.Windows.Forms.Button()
        Me.ButtonPad_R = New System.Windows.Forms.Button()
        Me.ButtonPad_T = New System.Windows.Forms.Button()
        Me.ButtonPad_Y = New System.Windows.Forms.Button()
        Me.ButtonPad_U = New System.Windows.Forms.Button()
        Me.ButtonPad_O = New System.Windows.Forms.Button()
        Me.ButtonPad_I = New System.Windows.Forms.Button()
        Me.ButtonPad_A = New System.Windows.Forms.Button()
        Me.ButtonPad_L = New System.Windows.Forms.Button()
        Me.ButtonPad_S = New System.Windows.Forms.Button()
        Me.ButtonPad_D = New System.Windows.Forms.Button()
        Me.ButtonPad_F = New System.Windows.Forms.Button()
        Me.ButtonPad_G = New System.Windows.Forms.Button()
        Me.ButtonPad_H = New System.Windows.Forms.Button()
        Me.ButtonPad_K = New System.Windows.Forms.Button()
        Me.ButtonPad_J = New System.Windows.Forms.Button()
        Me.ButtonPad_Num1 = New System.Windows.Forms.Button()
        Me.ButtonPad_Point = New System.Windows.Forms.Button()
        Me.ButtonPad_Enie = New System.Windows.Forms.Button()
        Me.ButtonPad_Num0 = New System.Windows.Forms.Button()
        Me.ButtonPad_Space = New System.Windows.Forms.Button()
        Me.ButtonPad_M = New System.Windows.Forms.Button()
        Me.ButtonPad_Enter = New System.Windows.Forms.Button()
        Me.ButtonPad_N = New System.Windows.Forms.Button()
        Me.ButtonPad_B = New System.Windows.Forms.Button()
        Me.ButtonPad_V = New System.Windows.Forms.Button()
        Me.ButtonPad_X = New System.Windows.Forms.Button()
        Me.ButtonPad_C = New System.Windows.Forms.Button()
        Me.ButtonPad_Z = New System.Windows.Forms.Button()
        Me.ButtonPad_Caps = New System.Windows.Forms.Button()
        Me.ButtonPad_NumEnter = New System.Windows.Forms.Button()
        Me.ButtonPad_Add = New System.Windows.Forms.Button()
        Me.ButtonPad_Mins = New System.Windows.Forms.Button()
        Me.ButtonPad_Num7 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num8 = New System.Windows.Forms.Button()
        Me.ButtonPad_Num9 = New System.Windows.Forms.Button()
        Me.ButtonPad_Close = New System.Windows.Forms.Button()
        Me.ButtonPad_BS = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 15
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.666595!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.6666!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.6666!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.6666!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.6666!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.6666!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.6666!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.6666!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.6666!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.6666!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.6666!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.665933!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.665933!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.665933!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.669613!))
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_DouHao, 11, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Esc, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TextBoxInput, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Num2, 12, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Num3, 13, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Num4, 11, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Num5, 12, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Num6, 13, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Pie, 10, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Q, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_P, 9, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_W, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_E, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_R, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_T, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Y, 5, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_U, 6, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_O, 8, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_I, 7, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_A, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_L, 8, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_S, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_D, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_F, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_G, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_H, 5, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_K, 7, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_J, 6, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Num1, 11, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Point, 13, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Enie, 9, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Num0, 12, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Space, 8, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_M, 7, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Enter, 10, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_N, 6, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_B, 5, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_V, 4, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_X, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_C, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Z, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Caps, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_NumEnter, 14, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Add, 14, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Mins, 14, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Num7, 11, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Num8, 12, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Num9, 13, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_Close, 14, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonPad_BS, 9, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.003!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 24.99899!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 24.999!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 24.999!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(875, 247)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'ButtonPad_DouHao
        '
        Me.ButtonPad_DouHao.BackColor = System.Drawing.Color.White
        Me.ButtonPad_DouHao.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_DouHao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_DouHao.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_DouHao.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_DouHao.Location = New System.Drawing.Point(641, 186)
        Me.ButtonPad_DouHao.Name = "ButtonPad_DouHao"
        Me.ButtonPad_DouHao.Size = New System.Drawing.Size(52, 58)
        Me.ButtonPad_DouHao.TabIndex = 304
        Me.ButtonPad_DouHao.Text = "，"
        Me.ButtonPad_DouHao.UseVisualStyleBackColor = False
        '
        'ButtonPad_Esc
        '
        Me.ButtonPad_Esc.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Esc.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Esc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Esc.Font = New System.Drawing.Font("Arial", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPad_Esc.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Esc.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Esc.Location = New System.Drawing.Point(3, 3)
        Me.ButtonPad_Esc.Name = "ButtonPad_Esc"
        Me.ButtonPad_Esc.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_Esc.TabIndex = 299
        Me.ButtonPad_Esc.Text = "ESC"
        Me.ButtonPad_Esc.UseVisualStyleBackColor = False
        '
        'TextBoxInput
        '
        Me.TextBoxInput.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.SetColumnSpan(Me.TextBoxInput, 8)
        Me.TextBoxInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxInput.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.TextBoxInput.Location = New System.Drawing.Point(61, 3)
        Me.TextBoxInput.Multiline = True
        Me.TextBoxInput.Name = "TextBoxInput"
        Me.TextBoxInput.Size = New System.Drawing.Size(458, 55)
        Me.TextBoxInput.TabIndex = 1
        '
        'ButtonPad_Num2
        '
        Me.ButtonPad_Num2.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Num2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Num2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Num2.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_Num2.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num2.Location = New System.Drawing.Point(699, 125)
        Me.ButtonPad_Num2.Name = "ButtonPad_Num2"
        Me.ButtonPad_Num2.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_Num2.TabIndex = 266
        Me.ButtonPad_Num2.Text = "2"
        Me.ButtonPad_Num2.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num3
        '
        Me.ButtonPad_Num3.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Num3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Num3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Num3.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_Num3.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num3.Location = New System.Drawing.Point(757, 125)
        Me.ButtonPad_Num3.Name = "ButtonPad_Num3"
        Me.ButtonPad_Num3.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_Num3.TabIndex = 267
        Me.ButtonPad_Num3.Text = "3"
        Me.ButtonPad_Num3.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num4
        '
        Me.ButtonPad_Num4.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Num4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Num4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Num4.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_Num4.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num4.Location = New System.Drawing.Point(641, 64)
        Me.ButtonPad_Num4.Name = "ButtonPad_Num4"
        Me.ButtonPad_Num4.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_Num4.TabIndex = 263
        Me.ButtonPad_Num4.Text = "4"
        Me.ButtonPad_Num4.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num5
        '
        Me.ButtonPad_Num5.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Num5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Num5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Num5.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_Num5.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num5.Location = New System.Drawing.Point(699, 64)
        Me.ButtonPad_Num5.Name = "ButtonPad_Num5"
        Me.ButtonPad_Num5.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_Num5.TabIndex = 264
        Me.ButtonPad_Num5.Text = "5"
        Me.ButtonPad_Num5.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num6
        '
        Me.ButtonPad_Num6.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Num6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Num6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Num6.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_Num6.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num6.Location = New System.Drawing.Point(757, 64)
        Me.ButtonPad_Num6.Name = "ButtonPad_Num6"
        Me.ButtonPad_Num6.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_Num6.TabIndex = 264
        Me.ButtonPad_Num6.Text = "6"
        Me.ButtonPad_Num6.UseVisualStyleBackColor = False
        '
        'ButtonPad_Pie
        '
        Me.ButtonPad_Pie.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Pie.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Pie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Pie.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_Pie.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Pie.Location = New System.Drawing.Point(583, 64)
        Me.ButtonPad_Pie.Name = "ButtonPad_Pie"
        Me.ButtonPad_Pie.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_Pie.TabIndex = 279
        Me.ButtonPad_Pie.Text = "/"
        Me.ButtonPad_Pie.UseVisualStyleBackColor = False
        '
        'ButtonPad_Q
        '
        Me.ButtonPad_Q.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Q.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Q.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Q.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_Q.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Q.Location = New System.Drawing.Point(3, 64)
        Me.ButtonPad_Q.Name = "ButtonPad_Q"
        Me.ButtonPad_Q.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_Q.TabIndex = 269
        Me.ButtonPad_Q.Text = "Q"
        Me.ButtonPad_Q.UseVisualStyleBackColor = False
        '
        'ButtonPad_P
        '
        Me.ButtonPad_P.BackColor = System.Drawing.Color.White
        Me.ButtonPad_P.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_P.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_P.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_P.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_P.Location = New System.Drawing.Point(525, 64)
        Me.ButtonPad_P.Name = "ButtonPad_P"
        Me.ButtonPad_P.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_P.TabIndex = 278
        Me.ButtonPad_P.Text = "P"
        Me.ButtonPad_P.UseVisualStyleBackColor = False
        '
        'ButtonPad_W
        '
        Me.ButtonPad_W.BackColor = System.Drawing.Color.White
        Me.ButtonPad_W.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_W.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_W.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_W.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_W.Location = New System.Drawing.Point(61, 64)
        Me.ButtonPad_W.Name = "ButtonPad_W"
        Me.ButtonPad_W.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_W.TabIndex = 270
        Me.ButtonPad_W.Text = "W"
        Me.ButtonPad_W.UseVisualStyleBackColor = False
        '
        'ButtonPad_E
        '
        Me.ButtonPad_E.BackColor = System.Drawing.Color.White
        Me.ButtonPad_E.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_E.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_E.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_E.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_E.Location = New System.Drawing.Point(119, 64)
        Me.ButtonPad_E.Name = "ButtonPad_E"
        Me.ButtonPad_E.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_E.TabIndex = 271
        Me.ButtonPad_E.Text = "E"
        Me.ButtonPad_E.UseVisualStyleBackColor = False
        '
        'ButtonPad_R
        '
        Me.ButtonPad_R.BackColor = System.Drawing.Color.White
        Me.ButtonPad_R.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_R.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_R.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_R.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_R.Location = New System.Drawing.Point(177, 64)
        Me.ButtonPad_R.Name = "ButtonPad_R"
        Me.ButtonPad_R.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_R.TabIndex = 272
        Me.ButtonPad_R.Text = "R"
        Me.ButtonPad_R.UseVisualStyleBackColor = False
        '
        'ButtonPad_T
        '
        Me.ButtonPad_T.BackColor = System.Drawing.Color.White
        Me.ButtonPad_T.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_T.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_T.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_T.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_T.Location = New System.Drawing.Point(235, 64)
        Me.ButtonPad_T.Name = "ButtonPad_T"
        Me.ButtonPad_T.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_T.TabIndex = 273
        Me.ButtonPad_T.Text = "T"
        Me.ButtonPad_T.UseVisualStyleBackColor = False
        '
        'ButtonPad_Y
        '
        Me.ButtonPad_Y.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Y.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Y.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Y.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_Y.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Y.Location = New System.Drawing.Point(293, 64)
        Me.ButtonPad_Y.Name = "ButtonPad_Y"
        Me.ButtonPad_Y.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_Y.TabIndex = 274
        Me.ButtonPad_Y.Text = "Y"
        Me.ButtonPad_Y.UseVisualStyleBackColor = False
        '
        'ButtonPad_U
        '
        Me.ButtonPad_U.BackColor = System.Drawing.Color.White
        Me.ButtonPad_U.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_U.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_U.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_U.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_U.Location = New System.Drawing.Point(351, 64)
        Me.ButtonPad_U.Name = "ButtonPad_U"
        Me.ButtonPad_U.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_U.TabIndex = 275
        Me.ButtonPad_U.Text = "U"
        Me.ButtonPad_U.UseVisualStyleBackColor = False
        '
        'ButtonPad_O
        '
        Me.ButtonPad_O.BackColor = System.Drawing.Color.White
        Me.ButtonPad_O.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_O.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_O.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_O.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_O.Location = New System.Drawing.Point(467, 64)
        Me.ButtonPad_O.Name = "ButtonPad_O"
        Me.ButtonPad_O.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_O.TabIndex = 277
        Me.ButtonPad_O.Text = "O"
        Me.ButtonPad_O.UseVisualStyleBackColor = False
        '
        'ButtonPad_I
        '
        Me.ButtonPad_I.BackColor = System.Drawing.Color.White
        Me.ButtonPad_I.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_I.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_I.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_I.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_I.Location = New System.Drawing.Point(409, 64)
        Me.ButtonPad_I.Name = "ButtonPad_I"
        Me.ButtonPad_I.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_I.TabIndex = 276
        Me.ButtonPad_I.Text = "I"
        Me.ButtonPad_I.UseVisualStyleBackColor = False
        '
        'ButtonPad_A
        '
        Me.ButtonPad_A.BackColor = System.Drawing.Color.White
        Me.ButtonPad_A.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_A.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_A.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_A.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_A.Location = New System.Drawing.Point(3, 125)
        Me.ButtonPad_A.Name = "ButtonPad_A"
        Me.ButtonPad_A.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_A.TabIndex = 280
        Me.ButtonPad_A.Text = "A"
        Me.ButtonPad_A.UseVisualStyleBackColor = False
        '
        'ButtonPad_L
        '
        Me.ButtonPad_L.BackColor = System.Drawing.Color.White
        Me.ButtonPad_L.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_L.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_L.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_L.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_L.Location = New System.Drawing.Point(467, 125)
        Me.ButtonPad_L.Name = "ButtonPad_L"
        Me.ButtonPad_L.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_L.TabIndex = 288
        Me.ButtonPad_L.Text = "L"
        Me.ButtonPad_L.UseVisualStyleBackColor = False
        '
        'ButtonPad_S
        '
        Me.ButtonPad_S.BackColor = System.Drawing.Color.White
        Me.ButtonPad_S.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_S.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_S.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_S.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_S.Location = New System.Drawing.Point(61, 125)
        Me.ButtonPad_S.Name = "ButtonPad_S"
        Me.ButtonPad_S.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_S.TabIndex = 281
        Me.ButtonPad_S.Text = "S"
        Me.ButtonPad_S.UseVisualStyleBackColor = False
        '
        'ButtonPad_D
        '
        Me.ButtonPad_D.BackColor = System.Drawing.Color.White
        Me.ButtonPad_D.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_D.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_D.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_D.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_D.Location = New System.Drawing.Point(119, 125)
        Me.ButtonPad_D.Name = "ButtonPad_D"
        Me.ButtonPad_D.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_D.TabIndex = 282
        Me.ButtonPad_D.Text = "D"
        Me.ButtonPad_D.UseVisualStyleBackColor = False
        '
        'ButtonPad_F
        '
        Me.ButtonPad_F.BackColor = System.Drawing.Color.White
        Me.ButtonPad_F.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_F.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_F.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_F.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_F.Location = New System.Drawing.Point(177, 125)
        Me.ButtonPad_F.Name = "ButtonPad_F"
        Me.ButtonPad_F.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_F.TabIndex = 283
        Me.ButtonPad_F.Text = "F"
        Me.ButtonPad_F.UseVisualStyleBackColor = False
        '
        'ButtonPad_G
        '
        Me.ButtonPad_G.BackColor = System.Drawing.Color.White
        Me.ButtonPad_G.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_G.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_G.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_G.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_G.Location = New System.Drawing.Point(235, 125)
        Me.ButtonPad_G.Name = "ButtonPad_G"
        Me.ButtonPad_G.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_G.TabIndex = 284
        Me.ButtonPad_G.Text = "G"
        Me.ButtonPad_G.UseVisualStyleBackColor = False
        '
        'ButtonPad_H
        '
        Me.ButtonPad_H.BackColor = System.Drawing.Color.White
        Me.ButtonPad_H.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_H.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_H.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_H.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_H.Location = New System.Drawing.Point(293, 125)
        Me.ButtonPad_H.Name = "ButtonPad_H"
        Me.ButtonPad_H.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_H.TabIndex = 285
        Me.ButtonPad_H.Text = "H"
        Me.ButtonPad_H.UseVisualStyleBackColor = False
        '
        'ButtonPad_K
        '
        Me.ButtonPad_K.BackColor = System.Drawing.Color.White
        Me.ButtonPad_K.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_K.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_K.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_K.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_K.Location = New System.Drawing.Point(409, 125)
        Me.ButtonPad_K.Name = "ButtonPad_K"
        Me.ButtonPad_K.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_K.TabIndex = 287
        Me.ButtonPad_K.Text = "K"
        Me.ButtonPad_K.UseVisualStyleBackColor = False
        '
        'ButtonPad_J
        '
        Me.ButtonPad_J.BackColor = System.Drawing.Color.White
        Me.ButtonPad_J.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_J.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_J.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_J.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_J.Location = New System.Drawing.Point(351, 125)
        Me.ButtonPad_J.Name = "ButtonPad_J"
        Me.ButtonPad_J.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_J.TabIndex = 286
        Me.ButtonPad_J.Text = "J"
        Me.ButtonPad_J.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num1
        '
        Me.ButtonPad_Num1.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Num1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Num1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Num1.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_Num1.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num1.Location = New System.Drawing.Point(641, 125)
        Me.ButtonPad_Num1.Name = "ButtonPad_Num1"
        Me.ButtonPad_Num1.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_Num1.TabIndex = 265
        Me.ButtonPad_Num1.Text = "1"
        Me.ButtonPad_Num1.UseVisualStyleBackColor = False
        '
        'ButtonPad_Point
        '
        Me.ButtonPad_Point.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Point.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Point.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Point.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_Point.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Point.Location = New System.Drawing.Point(757, 186)
        Me.ButtonPad_Point.Name = "ButtonPad_Point"
        Me.ButtonPad_Point.Size = New System.Drawing.Size(52, 58)
        Me.ButtonPad_Point.TabIndex = 297
        Me.ButtonPad_Point.Text = "."
        Me.ButtonPad_Point.UseVisualStyleBackColor = False
        '
        'ButtonPad_Enie
        '
        Me.ButtonPad_Enie.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Enie.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Enie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Enie.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_Enie.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Enie.Location = New System.Drawing.Point(525, 125)
        Me.ButtonPad_Enie.Name = "ButtonPad_Enie"
        Me.ButtonPad_Enie.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_Enie.TabIndex = 289
        Me.ButtonPad_Enie.Text = "Ñ"
        Me.ButtonPad_Enie.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num0
        '
        Me.ButtonPad_Num0.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Num0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Num0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Num0.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_Num0.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num0.Location = New System.Drawing.Point(699, 186)
        Me.ButtonPad_Num0.Name = "ButtonPad_Num0"
        Me.ButtonPad_Num0.Size = New System.Drawing.Size(52, 58)
        Me.ButtonPad_Num0.TabIndex = 263
        Me.ButtonPad_Num0.Text = "0"
        Me.ButtonPad_Num0.UseVisualStyleBackColor = False
        '
        'ButtonPad_Space
        '
        Me.ButtonPad_Space.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.SetColumnSpan(Me.ButtonPad_Space, 2)
        Me.ButtonPad_Space.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Space.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Space.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_Space.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Space.Location = New System.Drawing.Point(467, 186)
        Me.ButtonPad_Space.Name = "ButtonPad_Space"
        Me.ButtonPad_Space.Size = New System.Drawing.Size(110, 58)
        Me.ButtonPad_Space.TabIndex = 266
        Me.ButtonPad_Space.Text = " "
        Me.ButtonPad_Space.UseVisualStyleBackColor = False
        '
        'ButtonPad_M
        '
        Me.ButtonPad_M.BackColor = System.Drawing.Color.White
        Me.ButtonPad_M.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_M.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_M.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_M.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_M.Location = New System.Drawing.Point(409, 186)
        Me.ButtonPad_M.Name = "ButtonPad_M"
        Me.ButtonPad_M.Size = New System.Drawing.Size(52, 58)
        Me.ButtonPad_M.TabIndex = 296
        Me.ButtonPad_M.Text = "M"
        Me.ButtonPad_M.UseVisualStyleBackColor = False
        '
        'ButtonPad_Enter
        '
        Me.ButtonPad_Enter.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Enter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Enter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Enter.Font = New System.Drawing.Font("Arial", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPad_Enter.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Enter.Location = New System.Drawing.Point(583, 125)
        Me.ButtonPad_Enter.Name = "ButtonPad_Enter"
        Me.TableLayoutPanel1.SetRowSpan(Me.ButtonPad_Enter, 2)
        Me.ButtonPad_Enter.Size = New System.Drawing.Size(52, 119)
        Me.ButtonPad_Enter.TabIndex = 298
        Me.ButtonPad_Enter.Text = "Enter"
        Me.ButtonPad_Enter.UseVisualStyleBackColor = False
        '
        'ButtonPad_N
        '
        Me.ButtonPad_N.BackColor = System.Drawing.Color.White
        Me.ButtonPad_N.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_N.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_N.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_N.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_N.Location = New System.Drawing.Point(351, 186)
        Me.ButtonPad_N.Name = "ButtonPad_N"
        Me.ButtonPad_N.Size = New System.Drawing.Size(52, 58)
        Me.ButtonPad_N.TabIndex = 295
        Me.ButtonPad_N.Text = "N"
        Me.ButtonPad_N.UseVisualStyleBackColor = False
        '
        'ButtonPad_B
        '
        Me.ButtonPad_B.BackColor = System.Drawing.Color.White
        Me.ButtonPad_B.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_B.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_B.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_B.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_B.Location = New System.Drawing.Point(293, 186)
        Me.ButtonPad_B.Name = "ButtonPad_B"
        Me.ButtonPad_B.Size = New System.Drawing.Size(52, 58)
        Me.ButtonPad_B.TabIndex = 294
        Me.ButtonPad_B.Text = "B"
        Me.ButtonPad_B.UseVisualStyleBackColor = False
        '
        'ButtonPad_V
        '
        Me.ButtonPad_V.BackColor = System.Drawing.Color.White
        Me.ButtonPad_V.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_V.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_V.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_V.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_V.Location = New System.Drawing.Point(235, 186)
        Me.ButtonPad_V.Name = "ButtonPad_V"
        Me.ButtonPad_V.Size = New System.Drawing.Size(52, 58)
        Me.ButtonPad_V.TabIndex = 293
        Me.ButtonPad_V.Text = "V"
        Me.ButtonPad_V.UseVisualStyleBackColor = False
        '
        'ButtonPad_X
        '
        Me.ButtonPad_X.BackColor = System.Drawing.Color.White
        Me.ButtonPad_X.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_X.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_X.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_X.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_X.Location = New System.Drawing.Point(119, 186)
        Me.ButtonPad_X.Name = "ButtonPad_X"
        Me.ButtonPad_X.Size = New System.Drawing.Size(52, 58)
        Me.ButtonPad_X.TabIndex = 291
        Me.ButtonPad_X.Text = "X"
        Me.ButtonPad_X.UseVisualStyleBackColor = False
        '
        'ButtonPad_C
        '
        Me.ButtonPad_C.BackColor = System.Drawing.Color.White
        Me.ButtonPad_C.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_C.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_C.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_C.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_C.Location = New System.Drawing.Point(177, 186)
        Me.ButtonPad_C.Name = "ButtonPad_C"
        Me.ButtonPad_C.Size = New System.Drawing.Size(52, 58)
        Me.ButtonPad_C.TabIndex = 292
        Me.ButtonPad_C.Text = "C"
        Me.ButtonPad_C.UseVisualStyleBackColor = False
        '
        'ButtonPad_Z
        '
        Me.ButtonPad_Z.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Z.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Z.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Z.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_Z.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Z.Location = New System.Drawing.Point(61, 186)
        Me.ButtonPad_Z.Name = "ButtonPad_Z"
        Me.ButtonPad_Z.Size = New System.Drawing.Size(52, 58)
        Me.ButtonPad_Z.TabIndex = 290
        Me.ButtonPad_Z.Text = "Z"
        Me.ButtonPad_Z.UseVisualStyleBackColor = False
        '
        'ButtonPad_Caps
        '
        Me.ButtonPad_Caps.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Caps.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Caps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Caps.Font = New System.Drawing.Font("Arial", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPad_Caps.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Caps.Location = New System.Drawing.Point(3, 186)
        Me.ButtonPad_Caps.Name = "ButtonPad_Caps"
        Me.ButtonPad_Caps.Size = New System.Drawing.Size(52, 58)
        Me.ButtonPad_Caps.TabIndex = 266
        Me.ButtonPad_Caps.Text = "Caps"
        Me.ButtonPad_Caps.UseVisualStyleBackColor = False
        '
        'ButtonPad_NumEnter
        '
        Me.ButtonPad_NumEnter.BackColor = System.Drawing.Color.White
        Me.ButtonPad_NumEnter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_NumEnter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_NumEnter.Font = New System.Drawing.Font("Arial", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPad_NumEnter.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_NumEnter.Location = New System.Drawing.Point(815, 186)
        Me.ButtonPad_NumEnter.Name = "ButtonPad_NumEnter"
        Me.ButtonPad_NumEnter.Size = New System.Drawing.Size(57, 58)
        Me.ButtonPad_NumEnter.TabIndex = 302
        Me.ButtonPad_NumEnter.Text = "Enter"
        Me.ButtonPad_NumEnter.UseVisualStyleBackColor = False
        '
        'ButtonPad_Add
        '
        Me.ButtonPad_Add.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Add.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Add.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Add.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_Add.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Add.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Add.Location = New System.Drawing.Point(815, 125)
        Me.ButtonPad_Add.Name = "ButtonPad_Add"
        Me.ButtonPad_Add.Size = New System.Drawing.Size(57, 55)
        Me.ButtonPad_Add.TabIndex = 301
        Me.ButtonPad_Add.Text = "+"
        Me.ButtonPad_Add.UseVisualStyleBackColor = False
        '
        'ButtonPad_Mins
        '
        Me.ButtonPad_Mins.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Mins.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Mins.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Mins.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_Mins.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Mins.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Mins.Location = New System.Drawing.Point(815, 64)
        Me.ButtonPad_Mins.Name = "ButtonPad_Mins"
        Me.ButtonPad_Mins.Size = New System.Drawing.Size(57, 55)
        Me.ButtonPad_Mins.TabIndex = 300
        Me.ButtonPad_Mins.Text = "-"
        Me.ButtonPad_Mins.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num7
        '
        Me.ButtonPad_Num7.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Num7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Num7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Num7.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_Num7.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num7.Location = New System.Drawing.Point(641, 3)
        Me.ButtonPad_Num7.Name = "ButtonPad_Num7"
        Me.ButtonPad_Num7.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_Num7.TabIndex = 255
        Me.ButtonPad_Num7.Text = "7"
        Me.ButtonPad_Num7.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num8
        '
        Me.ButtonPad_Num8.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Num8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Num8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Num8.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_Num8.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num8.Location = New System.Drawing.Point(699, 3)
        Me.ButtonPad_Num8.Name = "ButtonPad_Num8"
        Me.ButtonPad_Num8.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_Num8.TabIndex = 256
        Me.ButtonPad_Num8.Text = "8"
        Me.ButtonPad_Num8.UseVisualStyleBackColor = False
        '
        'ButtonPad_Num9
        '
        Me.ButtonPad_Num9.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Num9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Num9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Num9.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_Num9.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Num9.Location = New System.Drawing.Point(757, 3)
        Me.ButtonPad_Num9.Name = "ButtonPad_Num9"
        Me.ButtonPad_Num9.Size = New System.Drawing.Size(52, 55)
        Me.ButtonPad_Num9.TabIndex = 257
        Me.ButtonPad_Num9.Text = "9"
        Me.ButtonPad_Num9.UseVisualStyleBackColor = False
        '
        'ButtonPad_Close
        '
        Me.ButtonPad_Close.BackColor = System.Drawing.Color.White
        Me.ButtonPad_Close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_Close.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_Close.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_Close.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_Close.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonPad_Close.Location = New System.Drawing.Point(815, 3)
        Me.ButtonPad_Close.Name = "ButtonPad_Close"
        Me.ButtonPad_Close.Size = New System.Drawing.Size(57, 55)
        Me.ButtonPad_Close.TabIndex = 301
        Me.ButtonPad_Close.Text = "×"
        Me.ButtonPad_Close.UseVisualStyleBackColor = False
        '
        'ButtonPad_BS
        '
        Me.ButtonPad_BS.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.SetColumnSpan(Me.ButtonPad_BS, 2)
        Me.ButtonPad_BS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonPad_BS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPad_BS.Font = New System.Drawing.Font("Arial", 14.25!)
        Me.ButtonPad_BS.ForeColor = System.Drawing.Color.Black
        Me.ButtonPad_BS.Location = New System.Drawing.Point(525, 3)
        Me.ButtonPad_BS.Name = "ButtonPad_BS"
        Me.ButtonPad_BS.Size = New System.Drawing.Size(110, 55)
        Me.ButtonPad_BS.TabIndex = 268
        Me.ButtonPad_BS.Text = "←"
        Me.ButtonPad_BS.UseVisualStyleBackColor = False
        '
        'UcKeyboard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Tomato
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "UcKeyboard"
        Me.Size = New System.Drawing.Size(875, 247)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents ButtonPad_Num1 As Button
    Friend WithEvents ButtonPad_Num2 As Button
    Friend WithEvents ButtonPad_Num3 As Button
    Friend WithEvents ButtonPad_Num4 As Button
    Friend WithEvents ButtonPad_Num5 As Button
    Friend WithEvents ButtonPad_Num6 As Button
    Friend WithEvents ButtonPad_Num7 As Button
    Friend WithEvents ButtonPad_Num8 As Button
    Friend WithEvents ButtonPad_Num9 As Button
    Friend WithEvents ButtonPad_Num0 As Button
    Friend WithEvents ButtonPad_BS As Button
    Friend WithEvents ButtonPad_Pie As Button
    Friend WithEvents ButtonPad_Q As Button
    Friend WithEvents ButtonPad_P As Button
    Friend WithEvents ButtonPad_W As Button
    Friend WithEvents ButtonPad_E As Button
    Friend WithEvents ButtonPad_R As Button
    Friend WithEvents ButtonPad_T As Button
    Friend WithEvents ButtonPad_Y As Button
    Friend WithEvents ButtonPad_U As Button
    Friend WithEvents ButtonPad_O As Button
    Friend WithEvents ButtonPad_I As Button
    Friend WithEvents ButtonPad_Enie As Button
    Friend WithEvents ButtonPad_A As Button
    Friend WithEvents ButtonPad_L As Button
    Friend WithEvents ButtonPad_S As Button
    Friend WithEvents ButtonPad_D As Button
    Friend WithEvents ButtonPad_F As Button
    Friend WithEvents ButtonPad_G As Button
    Friend WithEvents ButtonPad_H As Button
    Friend WithEvents ButtonPad_K As Button
    Friend WithEvents ButtonPad_J As Button
    Friend WithEvents ButtonPad_Point As Button
    Friend WithEvents ButtonPad_M As Button
    Friend WithEvents ButtonPad_V As Button
    Friend WithEvents ButtonPad_B As Button
    Friend WithEvents ButtonPad_N As Button
    Friend WithEvents ButtonPad_Z As Button
    Friend WithEvents ButtonPad_X As Button
    Friend WithEvents ButtonPad_C As Button
    Friend WithEvents ButtonPad_Enter As Button
    Friend WithEvents ButtonPad_Space As Button
    Friend WithEvents TextBoxInput As TextBox
    Friend WithEvents ButtonPad_Esc As Button
    Friend WithEvents ButtonPad_Add As Button
    Friend WithEvents ButtonPad_Mins As Button
    Friend WithEvents ButtonPad_Close As Button
    Friend WithEvents ButtonPad_Caps As Button
    Friend WithEvents ButtonPad_NumEnter As Button
    Friend WithEvents ButtonPad_DouHao As Button
End Class
