''' <summary>
''' Lets the user move an order to another table. showinfo fills the box with the order's current
''' CustomerID, and OK accepts an entry only after three checks against the database. The entry must
''' be non-empty, must match a Customers row by CompanyName or Phone, and must have no order at that
''' table whose Status differs from '已结账'. Each failed check shows the shared Dialog1 message and
''' reselects the text for another try. Success only returns DialogResult.OK; this dialog writes
''' nothing to the database, and pressing Enter in the box acts as OK.
''' </summary>
Public Class DialogChangeDesk
    Sub showinfo(LastOrderID As String)
        ' LastOrderID goes into the SQL unquoted, so it has to be a numeric order ID.
        Dim SQL_c = $"select CustomerID from Orders where OrderID={LastOrderID}"

        Dim lastdesk = SQL_quiry1(SQL_c)
        ' The box starts with the CustomerID, while OK looks the text up by CompanyName or Phone.
        TextBoxDeskNew.Text = lastdesk
        TextBoxDeskNew.Focus()
        TextBoxDeskNew.SelectAll()
    End Sub
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        If TextBoxDeskNew.Text.Length = 0 Then
            Dialog1.LabelInfo.Text = "请输入餐桌号！" & Environment.NewLine & Environment.NewLine & "Por favor ingrese el número de la mesa"
            Dialog1.ShowDialog()
            ' Dialog1 is used through its default instance, and disposing it after each ShowDialog
            ' means the next message gets a fresh form.
            Dialog1.Dispose()
            TextBoxDeskNew.Focus()
            TextBoxDeskNew.SelectAll()
            Return
        End If

        ' Doubling single quotes keeps the N'...' literal intact; for example, O'Hara becomes
        ' O''Hara.
        Dim deskText = TextBoxDeskNew.Text.Replace("'", "''")
        Dim SQL_c = $"SELECT top 1 [CustomerID]  FROM [Customers] where [CompanyName]=N'{deskText}' or [Phone]=N'{deskText}'"
        Dim res = SQL_quiry1(SQL_c)
        If res.Length = 0 Then
            Dialog1.LabelInfo.Text = "请输入存在的餐桌号！" & Environment.NewLine & Environment.NewLine & "Por favor ingrese el número de la mesa existente"
            Dialog1.ShowDialog()
            Dialog1.Dispose()
            TextBoxDeskNew.Focus()
            TextBoxDeskNew.SelectAll()
            Return
        End If


        ' Any order at this table that is not in the settled status means the table is still busy.
        SQL_c = $"SELECT top 1 Orders.Status
FROM      Orders INNER JOIN
                Customers ON Orders.CustomerID = Customers.CustomerID
WHERE   (Orders.Status <> '已结账') AND (Customers.CompanyName = N'{deskText}' or [Phone]=N'{deskText}')"
        res = SQL_quiry1(SQL_c)
        If res.Length > 0 Then
            Dialog1.LabelInfo.Text = "餐桌已经在服务中！请重新选择餐桌。" & Environment.NewLine & Environment.NewLine & "¡La mesa ya está en servicio! Por favor, vuelva a seleccionar otra mesa."
            Dialog1.ShowDialog()
            Dialog1.Dispose()
            TextBoxDeskNew.Focus()
            TextBoxDeskNew.SelectAll()
            Return
        End If


        Me.DialogResult = DialogResult.OK
        Me.Close()


    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub TextBoxDeskNew_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxDeskNew.KeyDown
        If e.KeyCode = Keys.Enter Then btnOK.PerformClick()
    End Sub


End Class
