''' <summary>
''' An on-screen keyboard control. At construction, each button placed directly in the layout panel
''' is made non-selectable, so clicking it leaves focus on the control that had it. Each click
''' handler passes the button's caption to Accept_keys. Accept_keys turns the caption into SendKeys
''' input for that focused control and mirrors the typed text in TextBoxInput, using the caps field
''' to choose letter case.
''' </summary>
Public Class UcKeyboard
    ''' <summary>
    ''' Caps state, flipped only by the "Caps" caption and read only when sending ordinary keys.
    ''' </summary>
    Private caps As Boolean = False
    '' 键盘普通按键文本，鼠标左键点击后子窗体出现文本，但是不会自动获得焦点
    Sub New()

        InitializeComponent()
        ' Only direct children of TableLayoutPanel1 are changed, so buttons nested in other
        ' containers can still take focus.
        For Each ctr As Control In TableLayoutPanel1.Controls
            If TypeOf ctr Is Button Then
                SetNoFocusButton(ctr)
            End If
        Next
    End Sub
    '' 键盘数字左键点击
    Private Sub ButtonPad_Num_Click(sender As Object, e As EventArgs) Handles ButtonPad_Num7.Click, ButtonPad_Num6.Click, ButtonPad_Num5.Click, ButtonPad_Num4.Click, ButtonPad_Num9.Click, ButtonPad_Num8.Click, ButtonPad_Num3.Click, ButtonPad_Num2.Click, ButtonPad_Num1.Click, ButtonPad_Num0.Click, ButtonPad_Space.Click, ButtonPad_Close.Click, ButtonPad_Mins.Click, ButtonPad_Esc.Click, ButtonPad_Add.Click, ButtonPad_Point.Click, ButtonPad_Pie.Click
        ' The caption is the key's identity, so changing a button's text changes what Accept_keys
        ' does with it.
        Accept_keys(sender.text.ToString)
    End Sub
    '' 键盘普通按键左键点击
    Private Sub ButtonPad_ABC_Click(sender As Object, e As EventArgs) Handles ButtonPad_NumEnter.Click, ButtonPad_DouHao.Click, ButtonPad_B.Click, ButtonPad_A.Click, ButtonPad_C.Click, ButtonPad_D.Click, ButtonPad_E.Click, ButtonPad_F.Click, ButtonPad_G.Click, ButtonPad_H.Click, ButtonPad_I.Click, ButtonPad_J.Click, ButtonPad_K.Click, ButtonPad_L.Click, ButtonPad_M.Click, ButtonPad_N.Click, ButtonPad_O.Click, ButtonPad_P.Click, ButtonPad_Q.Click, ButtonPad_R.Click, ButtonPad_S.Click, ButtonPad_T.Click, ButtonPad_U.Click, ButtonPad_V.Click, ButtonPad_W.Click, ButtonPad_X.Click, ButtonPad_Y.Click, ButtonPad_Z.Click, ButtonPad_BS.Click, ButtonPad_Caps.Click, ButtonPad_Enie.Click, ButtonPad_Enter.Click
        Accept_keys(sender.text.ToString)
    End Sub
    '' 取消自动获得焦点
    Public Shared Sub SetNoFocusButton(ByVal button As Button)
        ' SetStyle is protected on Control, so it is reached through reflection with NonPublic
        ' binding.
        Dim mth As Reflection.MethodInfo = button.GetType().GetMethod("SetStyle", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.InvokeMethod)
        ' Clearing ControlStyles.Selectable keeps focus where it was, which is what lets SendKeys
        ' reach the target control.
        mth.Invoke(button, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.InvokeMethod, Nothing, New Object() {ControlStyles.Selectable, False}, Application.CurrentCulture)
    End Sub
    '' 接收键盘左键按下的文本
    Public Function Accept_keys(key As String) As String

        ' Caps is handled before the Select, which is why its Case branch is empty; the button
        ' color shows the current state.
        If key = "Caps" Then
            caps = Not caps
            If caps Then
                ButtonPad_Caps.BackColor = Color.OrangeRed
            Else
                ButtonPad_Caps.BackColor = Color.White
            End If
        End If

        Select Case key
            Case "ESC"
                '' 键盘 ESC 按下
                SendKeys.Send("{BS 50}")
                ' ESC sends 50 backspaces, clearing at most 50 characters in the target, then
                ' empties the mirror.
                TextBoxInput.Text = ""
            Case "Caps"
                '' Caps Lock切换
            Case "Enter"
                '' 回车键
                SendKeys.Send("{" + key.ToString + "}")
                TextBoxInput.Text = String.Empty
            Case "←"
                '' 退后删除
                SendKeys.Send("{BS}")
                ' Remove would throw on empty text, so only the mirror is guarded; the backspace
                ' is still sent.
                If TextBoxInput.Text.Length > 0 Then
                    TextBoxInput.Text = TextBoxInput.Text.Remove(TextBoxInput.Text.Length - 1, 1)
                End If

            Case "↑"
                '' 上方向键
                SendKeys.Send("{UP}")
            Case "↓"
                '' 下方向键
                SendKeys.Send("{DOWN}")
            ' In SendKeys syntax + means Shift, so it is sent in braces to type a literal plus.
            Case "+"
                '' 加号
                SendKeys.Send("{+}")
                TextBoxInput.Text += key.ToString
            Case "-"
                '' 减号
                SendKeys.Send("{-}")
                TextBoxInput.Text += key.ToString
            ' The × caption hides the keyboard by collapsing Panel2 of the main form's split
            ' container and sends nothing.
            Case "×"
                FormRes.SplitContainerMain.Panel2Collapsed = True
                TextBoxInput.Text = String.Empty
            Case Else
                ' Only this branch applies caps. The mirror receives the caption as written, not
                ' the cased text that was sent.
                If caps Then
                    SendKeys.Send(key.ToString.ToUpper)
                Else
                    SendKeys.Send(key.ToString.ToLower)
                End If

                TextBoxInput.Text += key.ToString
        End Select

        Return key
    End Function

    Public Sub SetTextBoxInput(txt As String)
        TextBoxInput.Text = txt
    End Sub

    Private Sub UcKeyboard_Load(sender As Object, e As EventArgs) Handles Me.Load
        TextBoxInput.Text = String.Empty
    End Sub
End Class
