Imports DORVOLIO.Restaurant
Imports DORVOLIO.EnumsRes

Public Class DialogChangeInvoiceNo
    Dim loading As Boolean = True
    ''' <summary>
    ''' Set by showinfo and used by both updates in btnOK_Click, so showinfo must run before the
    ''' dialog is shown.
    ''' </summary>
    Dim SQL_OrderID As String

    ''' <summary>
    ''' Label of the second invoice series. It is loaded only when that series is enabled in config
    ''' and otherwise stays empty.
    ''' </summary>
    Dim InvoiceIILabel As String = ""
    Sub showinfo(LastOrderID As String)
        SQL_OrderID = LastOrderID
        Dim rsv As New Rservice

        Dim SQL_c1 = $"SELECT FacturaID  FROM Orders where OrderID={LastOrderID}"
        Dim res1 = SQL_quiry1(SQL_c1)

        Dim res2 As String = ""
        ' With series 2 enabled, res2 gets the number only if the order already has a positive
        ' FacturaID and a non-empty InvoiceLabel.
        If rsv.GetConfigBool(ConfigKey.PrintInvoiceNoSerial2Enable) Then

            res2 = $"SELECT FacturaID  FROM Orders where OrderID={LastOrderID} and FacturaID>0 and DATALENGTH(InvoiceLabel)>0"
            res2 = SQL_quiry1(res2)


            InvoiceIILabel = SQL_quiry1("SELECT kevalue FROM configWeb where keyname = 'InvoiceIILabel'")
        End If
        ' For example, if res2 is "57", the box shows 57 and the series-2 box is ticked; if res2
        ' is empty, it shows the plain FacturaID and stays unticked.
        TextBoxFacturaNO.Text = If(res2.Length > 0, res2, res1)
        CheckBoxFacSerial2.Checked = res2.Length > 0

        TextBoxFacturaNO.Focus()
        TextBoxFacturaNO.SelectAll()
        loading = False
    End Sub
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Deleting clears both the number and the label and skips all validation.
        If CheckBoxDelInvoiceNO.Checked Then
            SQL_quiry1($"Update Orders set FacturaID=null,InvoiceLabel=null where OrderID={SQL_OrderID}")

            Me.DialogResult = DialogResult.OK
            Me.Close()
            Return
        End If

        If TextBoxFacturaNO.Text.Length = 0 Then
            Dialog1.LabelInfo.Text = "请输入发票号！" & Environment.NewLine & Environment.NewLine & "Por favor ingrese el número de la factura"
            Dialog1.ShowDialog()
            Dialog1.Dispose()
            TextBoxFacturaNO.Focus()
            TextBoxFacturaNO.SelectAll()
            Return
        End If

        Dim facturaNo = TextBoxFacturaNO.Text.Replace("'", "''")
        Dim invoiceLabel = InvoiceIILabel.Replace("'", "''")
        ' Uniqueness is checked per series. When ticked, the number must not already exist with
        ' this label; when not ticked, it must not exist with an empty label. So 100 in series 2
        ' does not block 100 in the plain series.
        Dim SQL_c1 = $"SELECT  FacturaID  FROM [Orders] where [FacturaID]='{facturaNo}' {If(CheckBoxFacSerial2.Checked, " and InvoiceLabel='" & invoiceLabel & "'", " and DATALENGTH(InvoiceLabel)=0")}"
        Dim res = SQL_quiry1(SQL_c1)
        If res.Length > 0 Then
            Dialog1.LabelInfo.Text = "发票号已存在，请输入新的发票号！" & Environment.NewLine & Environment.NewLine & "Numero de factura existente,Por favor ingrese nuevo el número de la factura."
            Dialog1.ShowDialog()
            Dialog1.Dispose()
            TextBoxFacturaNO.Focus()
            TextBoxFacturaNO.SelectAll()
        Else
            ' When not ticked, only FacturaID is written and InvoiceLabel keeps its stored value.
            SQL_quiry1($"Update Orders set FacturaID=('{facturaNo}') {If(CheckBoxFacSerial2.Checked, " , InvoiceLabel='" & invoiceLabel & "'", "")} where OrderID={SQL_OrderID}")
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If

    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub TextBoxDeskNew_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then btnOK.PerformClick()
    End Sub


End Class
