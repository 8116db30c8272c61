' Order-line control whose quantity box and plus/minus buttons appear only for a positive
' quantity. Clicking the product name or unit price toggles the buttons. A background delay then
' hides both buttons after two seconds and re-applies the quantity rule, marshalling back to the
' UI thread.
Imports DORVOLIO

Public Class UcOrderDetailsRemarkParentInfo
    Public OrderID As String = ""
    Sub switchVisable()
        Quantity.Visible = Quantity.Text.ToInt > 0
        btnMinusmenu.Visible = Quantity.Text.ToInt > 0
        btnAddmenu.Visible = Quantity.Text.ToInt > 0
    End Sub
    Private Sub ProductName_MouseClick(sender As Object, e As MouseEventArgs) Handles UnitPrice.MouseClick, ProductNameLb.MouseClick
        If ProductNameLb.Text.Length > 0 Then
            ' Minus toggles only for positive quantities, so zero never offers a decrement; plus
            ' toggles regardless.
            If Quantity.Text.ToInt > 0 Then
                btnMinusmenu.Visible = Not btnMinusmenu.Visible
            End If
            btnAddmenu.Visible = Not btnAddmenu.Visible
            DelayHideBtns()
        End If
    End Sub
    '隐藏菜品加减按钮
    Public Sub DelayHideBtns()
        ' The two-second wait runs off the UI thread, so control changes must go through Invoke.
        Task.Run(Async Function()
                     Await Task.Delay(TimeSpan.FromSeconds(2))
                     Invoke(Sub()
                                Quantity.Visible = Quantity.Text.ToInt > 0
                                btnMinusmenu.Visible = False
                                btnAddmenu.Visible = False
                            End Sub)
                 End Function)
    End Sub
End Class
