' A numeric pad for entering order items by user code, with an optional quantity prefix such as
' "3*101". Pad buttons are turned into keystrokes for TextBoxInput. Each text change looks the
' code up in OrdersMenuCache and shows the match in Info. Enter runs EnterKey, which either adds
' the item through BtnClickII or moves to a quantity step. FlagQuantity is the shared state: while
' it is set, text changes skip the lookup and the next Enter reads the text as the quantity.
Imports DORVOLIO.EnumsRes
Imports DORVOLIO.Restaurant
Imports DORVOLIO.Models.Dto

Public Class UcOrderNumPad

    Public Pay_OrderID As String = G.Global_LastOrderID
    Private service As New Rservice
    Private Item As ResOrdersMenu

    ''' <summary>
    ''' Every pad button shares this handler and passes its caption as the key, so captions must
    ''' match the cases in Accept_keys.
    ''' </summary>
    Private Sub ButtonPad_Num_Click(sender As Object, e As EventArgs) Handles ButtonPad_Num9.Click, ButtonPad_Num8.Click, ButtonPad_Num7.Click, ButtonPad_Num6.Click, ButtonPad_Num5.Click, ButtonPad_Num4.Click, ButtonPad_Num3.Click, ButtonPad_Num2.Click, ButtonPad_Num1.Click, ButtonPad_Num0.Click, ButtonPad_Jia.Click, ButtonPad_Jian.Click, ButtonPad_Enter.Click, ButtonPad_Star.Click, ButtonPad_Point.Click, ButtonPad_BS.Click, ButtonPad_C.Click, ButtonPad_A.Click, ButtonPad_B.Click
        ' Focus_Ctrl is set first so the keystrokes sent below land in TextBoxInput.
        Focus_Ctrl = TextBoxInput
        Accept_keys(sender.text.ToString)
    End Sub

    Public Function Accept_keys(key As String) As String
        Focus_Ctrl.Focus()
        Select Case key
            Case "ESC"
                ' Fifty backspaces clear the whole box.
                SendKeys.Send("{BS 50}")
            Case "Enter"
                SendKeys.Send("{" & key.ToString & "}")
            Case "←"
                SendKeys.Send("{BS}")
            Case "↑"
                SendKeys.Send("{UP}")
            Case "↓"
                SendKeys.Send("{DOWN}")
            Case "+"
                ' Only a control named TextBoxCantidad is incremented in place; anywhere else the
                ' plus is typed, wrapped in braces because SendKeys reads a bare + as Shift.
                If Focus_Ctrl.Name = "TextBoxCantidad" Then
                    Focus_Ctrl.Text = (CInt(Focus_Ctrl.Text) + 1).ToString
                Else
                    SendKeys.Send("{+}")
                End If
            Case "-"
                SendKeys.Send("{-}")
            Case Else
                SendKeys.Send(key.ToString)
        End Select
        Return key
    End Function

    Public Overridable Sub EnterKey()
        ' A star after at least one character marks a quantity prefix: "3*101" adds item 101 with
        ' quantity text "3" in a single Enter.
        If Item IsNot Nothing AndAlso Not FlagQuantity AndAlso TextBoxInput.Text.IndexOf("*"c) > 0 Then
            Dim quantityText = TextBoxInput.Text.Split("*"c).First()
            Dim idxOfList As Integer = OrdersMenuCache.FindIndex(Function(x) x.UserCode = Item.UserCode)
            BtnClickII(BtnFunction.btnAddmenu, "btnAddmenu", idxOfList, Item.UserCode, Item.CategoryID.Value, quantityText)
            TextBoxInput.Text = String.Empty
            '意味已经添加一个，如果没回车，就在回车直接不保存，清空内容
            Item = Nothing
        ElseIf Item IsNot Nothing AndAlso Not FlagQuantity AndAlso service.GetConfigBool(ConfigKey.OrderLeftNumPadQuickConfirm) Then
            ' With the quick-confirm setting on, one Enter adds quantity 1 without asking.
            Dim idxOfList As Integer = OrdersMenuCache.FindIndex(Function(x) x.UserCode = Item.UserCode)
            BtnClickII(BtnFunction.btnAddmenu, "btnAddmenu", idxOfList, Item.UserCode, Item.CategoryID.Value, 1)
            TextBoxInput.Text = String.Empty
            '意味已经添加一个，如果没回车，就在回车直接不保存，清空内容
            Item = Nothing
        ElseIf Item IsNot Nothing AndAlso Not FlagQuantity Then
            ' The flag is set before the text is cleared, so the resulting TextChanged skips the
            ' lookup and Item is kept for the quantity step.
            FlagQuantity = True
            TextBoxInput.Text = String.Empty
        ElseIf Item IsNot Nothing AndAlso FlagQuantity AndAlso (TextBoxInput.Text = String.Empty OrElse Rservice.IsNumeric(TextBoxInput.Text)) Then
            '开始保存临时的一个
            FlagQuantity = False
            ' Empty input means quantity 1; "4" gives 4.
            Dim Quantity As Integer = If(TextBoxInput.Text = String.Empty, 1, CInt(TextBoxInput.Text))
            Dim idxOfList As Integer = OrdersMenuCache.FindIndex(Function(x) x.UserCode = Item.UserCode)
            BtnClickII(BtnFunction.btnAddmenu, "btnAddmenu", idxOfList, Item.UserCode, Item.CategoryID.Value, Quantity)
            TextBoxInput.Text = String.Empty
            Item = Nothing
        End If
    End Sub

    Private Sub TextBoxInput_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxInput.KeyDown
        '回车情况
        Select Case e.KeyCode
            Case Keys.Enter
                EnterKey()
                e.Handled = True
                ' Suppressing the key press stops Enter from also reaching the text box.
                e.SuppressKeyPress = True
                Exit Sub
        End Select
        Return
    End Sub

    Dim FlagQuantity As Boolean
    Private Sub TextBoxInput_TextChanged(sender As Object, e As EventArgs) Handles TextBoxInput.TextChanged
        If FlagQuantity Then
            Exit Sub
        End If
        ' "2*105" gives user code "105"; without a star, the whole text is the code.
        Dim userCode = If(TextBoxInput.Text.IndexOf("*"c) > 0, TextBoxInput.Text.Split("*"c).Last(), TextBoxInput.Text)
        RefreshOrdersMenu(G.Global_LastOrderID, FormRes.flpOrdersMenu, Nothing, userCode, False)
        ' Item stays Nothing when no code matches, so Enter then does nothing.
        Item = OrdersMenuCache.Where(Function(x) x.UserCode = userCode).FirstOrDefault
        If Item IsNot Nothing Then
            Info.Text = $"{Item.Quantity:N0}x{Item.ProductName}({Item.UnitPrice:N2})"
        Else
            Info.Text = String.Empty
        End If
    End Sub
End Class
