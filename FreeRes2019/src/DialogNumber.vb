''' <summary>
''' A modal dialog that asks for a table number and closes with OK only when that number is a known
''' customer with no open order. showinfo fills the box from an existing order, and btnOK_Click then
''' runs three checks in a fixed order. Each failed check shows a message through Dialog1 and
''' selects the box again for retyping. Pressing Enter in the box goes through the same checks.
''' </summary>
Public Class DialogNumber
    Public cfgID As String

    Public loading As Boolean = True

    Public Sub showinfo(ByVal LastOrderID As String)
        ' LastOrderID goes into the query without quotes, so it has to be numeric text.
        Dim sSQL As String = String.Format("select CustomerID from Orders where OrderID={0}", LastOrderID)
        sSQL = SQL_quiry1(sSQL)
        ' The box is filled with whatever SQL_quiry1 returns, so it stays empty when the order is
        ' not found.
        TextBoxDeskNew.Text = sSQL
        TextBoxDeskNew.Focus()
        TextBoxDeskNew.SelectAll()
    End Sub


    Private Sub Me_Load(sender As Object, e As EventArgs) Handles Me.Load
        ForeachPanelControls(Me)

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        If TextBoxDeskNew.Text.Length = 0 Then
            Dialog1.LabelInfo.Text = "请输入餐桌号！" & System.Environment.NewLine & System.Environment.NewLine & "Por favor ingrese el número de la mesa"
            Dialog1.ShowDialog()
            Dialog1.Dispose()
            TextBoxDeskNew.Focus()
            TextBoxDeskNew.SelectAll()

            Exit Sub
        End If
        ' Single quotes are doubled so the typed number stays inside the string literal.
        Dim sSQL As String = String.Format("SELECT  [CustomerID]  FROM [Customers] where [CustomerID]='{0}'", TextBoxDeskNew.Text.Replace("'", "''"))
        sSQL = SQL_quiry1(sSQL)
        ' An empty result means no Customers row has this ID.
        If sSQL.Length = 0 Then
            Dialog1.LabelInfo.Text = "请输入存在的餐桌号！" & System.Environment.NewLine & System.Environment.NewLine & "Por favor ingrese el número de la mesa existente"
            Dialog1.ShowDialog()
            Dialog1.Dispose()
            TextBoxDeskNew.Focus()
            TextBoxDeskNew.SelectAll()
            Exit Sub
        End If
        ' Any order for this table whose Status differs from '已结账' counts as still in service, so
        ' a nonempty result blocks the choice.
        sSQL = String.Format("SELECT  [Status]  FROM  [Orders] where Status<>'已结账' and [CustomerID]='{0}'", TextBoxDeskNew.Text.Replace("'", "''"))
        sSQL = SQL_quiry1(sSQL)
        If sSQL.Length > 0 Then
            Dialog1.LabelInfo.Text = "餐桌已经在服务中！请重新选择餐桌。" & System.Environment.NewLine & System.Environment.NewLine & "¡La mesa ya está en servicio! Por favor, vuelva a seleccionar otra mesa."
            Dialog1.ShowDialog()
            Dialog1.Dispose()
            TextBoxDeskNew.Focus()
            TextBoxDeskNew.SelectAll()
            Exit Sub
        End If

        ' Setting DialogResult tells the caller that the dialog closed with OK.
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub TextBoxDeskNew_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxDeskNew.KeyDown
        If e.KeyCode = Keys.[Return] Then
            btnOK.PerformClick()
        End If
    End Sub
End Class
