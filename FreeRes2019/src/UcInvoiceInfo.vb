' Edits the customer and invoice details attached to one order, then saves them to the Customers
' and Orders tables or prints them on a ticket. refreshtxtInvoice is the entry point: it stores
' OrderID and the print type, centres and shows the control, and fills the fields from the order's
' saved invoice text or its customer record. The user types with an on-screen keypad, or picks a
' customer from a search grid. OK and Print both run saveClienteinfo, which upserts the customer
' by phone and writes a colon-joined invoice string back to the order. OrderID, ShipCustomerID and
' InvoiceInfo are shared across these steps, so refreshtxtInvoice must run before anything else.
Imports DORVOLIO
Imports DORVOLIO.EnumsRes
Imports DORVOLIO.Models
Imports DORVOLIO.Restaurant


Public Class UcInvoiceInfo
    ''' <summary>
    ''' Set only by refreshtxtInvoice. Every save, remark and print call targets the order it holds.
    ''' </summary>
    Private OrderID As String
    ''' <summary>
    ''' Starts as ticket, is replaced on each refreshtxtInvoice, and is passed to
    ''' ClassPrintTicket.PrintIt.
    ''' </summary>
    Private prntype As PrintType = PrintType.ticket
    Private isReportHistory As Boolean
    ''' <summary>
    ''' Holds the latest search result, bound as the grid's data source.
    ''' </summary>
    Private ds As DataTable
    ''' <summary>
    ''' Holds two formats: a colon-joined string written to Orders.txtInvoice, and a multi-line
    ''' block built only for printing.
    ''' </summary>
    Private InvoiceInfo As String = ""
    ''' <summary>
    ''' CustomerID of the customer linked to the order. It is set from the order, from grid cell 6,
    ''' or from the phone after a save. save() uses it as its WHERE key.
    ''' </summary>
    Dim ShipCustomerID As String = ""
    ''' <summary>
    ''' Line break placed between the printed invoice lines.
    ''' </summary>
    Private CRLF As String = Rservice.Chr(13) + Rservice.Chr(10)
    Private service As New DORVOLIO.Restaurant.Rservice


    ''' <summary>
    ''' Keypad buttons pass their caption to Accept_keys, so each caption must be a key Accept_keys
    ''' understands.
    ''' </summary>
    Private Sub ButtonPad_Num_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonPad_Num0.Click, ButtonPad_Num1.Click, ButtonPad_Num2.Click, ButtonPad_Num3.Click, ButtonPad_Num4.Click, ButtonPad_Num5.Click, ButtonPad_Num6.Click, ButtonPad_Num7.Click, ButtonPad_Num8.Click, ButtonPad_Num9.Click, ButtonPad_Point.Click, ButtonPad_Pie.Click, ButtonPad_Space.Click
        Accept_keys(sender.text.ToString)
    End Sub
    Private Sub ButtonPad_ABC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonPad_A.Click, ButtonPad_B.Click, ButtonPad_C.Click, ButtonPad_D.Click, ButtonPad_E.Click, ButtonPad_F.Click, ButtonPad_G.Click, ButtonPad_H.Click, ButtonPad_I.Click, ButtonPad_J.Click, ButtonPad_K.Click, ButtonPad_L.Click, ButtonPad_M.Click, ButtonPad_N.Click, ButtonPad_O.Click, ButtonPad_P.Click, ButtonPad_Q.Click, ButtonPad_R.Click, ButtonPad_S.Click, ButtonPad_T.Click, ButtonPad_U.Click, ButtonPad_V.Click, ButtonPad_W.Click, ButtonPad_X.Click, ButtonPad_Y.Click, ButtonPad_Z.Click, ButtonPad_Add.Click, ButtonPad_BS2.Click, ButtonPad_Enter2.Click
        Accept_keys(sender.text.ToString)
    End Sub
    ''' <summary>
    ''' Returns focus to Focus_Ctrl, the last control recorded by the GotFocus handler, and then
    ''' types into it with SendKeys. ESC sends 50 backspaces to empty a field. "+" is wrapped in
    ''' braces because SendKeys otherwise reads it as Shift. Returns the key unchanged.
    ''' </summary>
    Public Function Accept_keys(ByVal key As String) As String
        Focus_Ctrl.Focus()
        Select Case key
            Case "ESC"
                SendKeys.Send("{BS 50}")
            Case "Enter"
                SendKeys.Send("{" + key.ToString + "}")
            Case "←"
                SendKeys.Send("{BS}")
            Case "↑"
                SendKeys.Send("{UP}")
            Case "↓"
                SendKeys.Send("{DOWN}")
            Case "+"
                SendKeys.Send("{+}")
            Case Else
                SendKeys.Send(key.ToString)
        End Select
        Return key
    End Function
    ''' <summary>
    ''' Enter moves to the next control and Up moves back ("+" prefix is Shift+Tab). The four
    ''' handlers below repeat this for the other fields.
    ''' </summary>
    Private Sub CompanyNameTextBox_KeyUp(sender As Object, e As KeyEventArgs) Handles CompanyNameTextBox.KeyUp
        If (e.KeyCode = Keys.Enter) Then
            SendKeys.Send("{Tab}")
        ElseIf (e.KeyCode = Keys.Up) Then
            SendKeys.Send("+{TAB}")
        End If
    End Sub

    Private Sub TextBoxCif_KeyUp(sender As Object, e As KeyEventArgs) Handles TextBoxCif.KeyUp
        If (e.KeyCode = Keys.Enter) Then
            SendKeys.Send("{Tab}")
        ElseIf (e.KeyCode = Keys.Up) Then
            SendKeys.Send("+{TAB}")
        End If
    End Sub
    Private Sub PhoneTextBox_KeyUp(sender As Object, e As KeyEventArgs) Handles PhoneTextBox.KeyUp
        If (e.KeyCode = Keys.Enter) Then
            SendKeys.Send("{Tab}")
        ElseIf (e.KeyCode = Keys.Up) Then
            SendKeys.Send("+{TAB}")
        End If
    End Sub
    Private Sub AdressTextBox_KeyUp(sender As Object, e As KeyEventArgs) Handles AdressTextBox.KeyUp
        If (e.KeyCode = Keys.Enter) Then
            SendKeys.Send("{Tab}")
        ElseIf (e.KeyCode = Keys.Up) Then
            SendKeys.Send("+{TAB}")
        End If
    End Sub
    Private Sub PostalCodeTextBox_KeyUp(sender As Object, e As KeyEventArgs) Handles PostalCodeTextBox.KeyUp
        If (e.KeyCode = Keys.Enter) Then
            SendKeys.Send("{Tab}")
        ElseIf (e.KeyCode = Keys.Up) Then
            SendKeys.Send("+{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' Hides the control without writing anything.
    ''' </summary>
    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Hide()
    End Sub
    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        saveClienteinfo()
    End Sub
    ''' <summary>
    ''' Doubles single quotes so the value fits inside an N'...' literal, and turns Nothing into "".
    ''' Example: O'Brien becomes O''Brien.
    ''' </summary>
    Private Function SqlText(value As String) As String
        Return If(value, "").Replace("'", "''")
    End Function
    Private Sub saveClienteinfo()
        ' With no phone, the CIF is used as the phone and so becomes the customer key.
        If PhoneTextBox.Text.Length = 0 Then
            PhoneTextBox.Text = TextBoxCif.Text
        End If

        ' The Customers table is touched only for phones longer than four characters. For "1234"
        ' the customer is skipped, but the order is still updated below.
        If PhoneTextBox.Text.Length > 4 Then
            Dim SQL As String
            SQL = String.Format("SELECT  count(*) from Customers  WHERE  Phone= N'{0}'", SqlText(PhoneTextBox.Text))
            ' Customers are matched by phone. No match inserts a new row. A match calls save().
            Dim customerCount As Integer = CInt(SQL_quiry1(SQL))
            If customerCount = 0 Then
                ' In a new row the company name fills username and password, and the phone fills
                ' both CustomerID and Phone. CusGroup comes from config and is placed unquoted, as
                ' a number.
                SQL = String.Format(
                    "INSERT INTO Customers (
                            username,password,CustomerID,
                            CompanyName,Address,City,
                            PostalCode,Phone,TaxNumber,
                            CusGroup) 
                    VALUES (N'{0}',N'{1}',N'{2}',
                            N'{3}',N'{4}',N'{5}',
                            N'{6}',N'{7}',N'{8}',
                            {9})", SqlText(CompanyNameTextBox.Text), SqlText(CompanyNameTextBox.Text), SqlText(PhoneTextBox.Text),
                            SqlText(CompanyNameTextBox.Text), SqlText(AdressTextBox.Text), SqlText(CityTextBox.Text),
                            SqlText(PostalCodeTextBox.Text), SqlText(PhoneTextBox.Text), SqlText(TextBoxCif.Text),
                            service.GetConfig(ConfigKey.DefaultCusGroup))
                SQL_quiry1(SQL)
                showMessage("添加客户成功.Agregue el éxito del cliente")
            Else
                ' save() runs before ShipCustomerID is changed, so the update still targets the
                ' previously linked CustomerID and renames it to the phone.
                save()
                showMessage("保存资料.Guardar los datos")
            End If
            ShipCustomerID = PhoneTextBox.Text
        End If
        ' The field order must match the split in refreshtxtInvoice: name, CIF, address, postal
        ' code, phone, city. Example: "Bar Sol:B123:Calle 1:28001:600111222:Madrid". A colon
        ' inside any field shifts every later part.
        InvoiceInfo = CompanyNameTextBox.Text & ":" & TextBoxCif.Text & ":" & AdressTextBox.Text & ":" & PostalCodeTextBox.Text & ":" & PhoneTextBox.Text & ":" & CityTextBox.Text
        ' Runs on every OK, even when the customer step was skipped. ShipCustomerID may then still
        ' be its earlier value or empty.
        Dim sqlstr = String.Format("UPDATE  Orders   SET  txtInvoice  = N'{0}' , ShipCustomerID=N'{1}' WHERE   (OrderID =  '{2}')", SqlText(InvoiceInfo), SqlText(ShipCustomerID), SqlText(OrderID))
        SQL_quiry1(sqlstr)
    End Sub

    Private Sub ButtonUpdate_Click(sender As Object, e As EventArgs)
        save()
    End Sub
    ''' <summary>
    ''' Overwrites every edited column of the row whose CustomerID equals ShipCustomerID. CustomerID
    ''' is set to the phone, so the key follows the phone number.
    ''' </summary>
    Private Sub save()
        Dim SQLString As String
        SQLString = String.Format("UPDATE  [Customers]  Set 
[CustomerID] =N'{0}',
[CompanyName] =N'{1}' ,
[City] = N'{2}',
[PostalCode] = N'{3}',
[Phone] =N'{4}',
Address=N'{5}',
TaxNumber=N'{6}'
WHERE [CustomerID]=N'{7}'", SqlText(PhoneTextBox.Text), SqlText(CompanyNameTextBox.Text), SqlText(CityTextBox.Text), SqlText(PostalCodeTextBox.Text), SqlText(PhoneTextBox.Text), SqlText(AdressTextBox.Text), SqlText(TextBoxCif.Text), SqlText(ShipCustomerID))
        SQL_quiry1(SQLString)
    End Sub
    Private Sub ButtonClear_Click(sender As Object, e As EventArgs) Handles ButtonClear.Click
        CompanyNameTextBox.Text = String.Empty
        TextBoxCif.Text = String.Empty
        AdressTextBox.Text = String.Empty
        CityTextBox.Text = String.Empty
        PostalCodeTextBox.Text = String.Empty
        PhoneTextBox.Text = String.Empty
        ' Clearing ShipCustomerID stops the next save() from targeting the customer chosen
        ' earlier.
        ShipCustomerID = String.Empty
    End Sub
    ''' <summary>
    ''' Cell indexes follow the column order of the search SELECT: name, tax number, address, city,
    ''' postal code, phone, CustomerID. Any failure, such as no current row, is swallowed, and
    ''' fields already copied keep their new text. Afterwards it switches to the first tab.
    ''' </summary>
    Private Sub ApplyCusInfo()
        Try
            Dim row As DataGridViewRow
            row = DataGridView1.CurrentRow
            CompanyNameTextBox.Text = row.Cells(0).Value.ToString
            TextBoxCif.Text = row.Cells(1).Value.ToString
            AdressTextBox.Text = row.Cells(2).Value.ToString
            CityTextBox.Text = row.Cells(3).Value.ToString
            PostalCodeTextBox.Text = row.Cells(4).Value.ToString
            PhoneTextBox.Text = row.Cells(5).Value.ToString
            ShipCustomerID = row.Cells(6).Value.ToString
            TabControl1.SelectedIndex = 0
            row = Nothing
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Enter in the grid takes the highlighted customer, the same as Button1.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ApplyCusInfo()
        End If
    End Sub
    Private Sub TextBoxSerch_TextChanged(sender As Object, e As EventArgs) Handles TextBoxSerch.TextChanged
        Try
            ' Searches start at four characters, so "600" does nothing and "6001" queries.
            If TextBoxSerch.Text.Length < 4 Then Return
            Dim SQL As String
            ' Prefix match on name, tax number or phone. Sorting by length first puts shorter IDs
            ' ahead, so "99" comes before "100". Errors are swallowed and the previous results
            ' stay in the grid.
            SQL = String.Format("Select  CompanyName,TaxNumber, Address, City, PostalCode, Phone,CustomerID From Customers where CompanyName Like '{0}%' or TaxNumber  Like '{1}%' or Phone Like '{2}%'  order by LEN(CustomerID),CustomerID", SqlText(TextBoxSerch.Text), SqlText(TextBoxSerch.Text), SqlText(TextBoxSerch.Text))
            ds = GetData(SQL)
            DataGridView1.DataSource = ds
        Catch ex2 As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Remembers which field or button last had focus, so keypad input goes there.
    ''' </summary>
    Private Sub PhoneTextBox_GotFocus(sender As Object, e As EventArgs) Handles AdressTextBox.GotFocus, CompanyNameTextBox.GotFocus, PhoneTextBox.GotFocus, TextBoxCif.GotFocus, PostalCodeTextBox.GotFocus, TextBoxSerch.GotFocus, ButtonOK.GotFocus, ButtonCancel.GotFocus, txtRemark.GotFocus
        Focus_Ctrl = CType(sender, Control)
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ApplyCusInfo()

    End Sub
    Private Sub ButtonSaveRemark_Click(sender As Object, e As EventArgs) Handles ButtonSaveRemark.Click
        ' OrderID is placed unquoted, so this relies on it holding a number.
        Dim sqlstr = String.Format("UPDATE  Orders   SET  Remark  = N'{0}' WHERE OrderID ={1}", SqlText(txtRemark.Text), OrderID)
        SQL_quiry1(sqlstr)
        Me.Hide()
    End Sub
    Public Sub lang(languageCode As String)
        ClassLanguageHelper.ChangeLanguage(Me, languageCode)
    End Sub

    ''' <summary>
    ''' Saves first so Orders.txtInvoice holds the colon format. InvoiceInfo is then rebuilt as the
    ''' multi-line block passed to PrintIt. PrintAuto runs before the awaited ticket print, and the
    ''' main form's order label is refreshed last.
    ''' </summary>
    Private Async Sub ButtonPrnInvoice_Click(sender As Object, e As EventArgs) Handles ButtonPrnInvoice.Click
        saveClienteinfo()
        InvoiceInfo = "Cliente: " + CRLF + "  " + CompanyNameTextBox.Text + CRLF
        InvoiceInfo = InvoiceInfo & "  CIF: " + TextBoxCif.Text + CRLF
        InvoiceInfo = InvoiceInfo & "  " + AdressTextBox.Text + "   " + CityTextBox.Text + PostalCodeTextBox.Text + CRLF
        InvoiceInfo = InvoiceInfo & "  Tlf: " + PhoneTextBox.Text + CRLF

        service.PrintAuto(ObjectExtensions.ToInt(OrderID), True, True, ObjectExtensions.ToInt(My.Settings.miniFace))
        Await ClassPrintTicket.PrintIt(prntype, OrderID, InvoiceInfo, True)
        FormRes.LabelOrderID.Text = service.OrderLabelOrderID(ObjectExtensions.ToInt(OrderID))

    End Sub
    Public Sub refreshtxtInvoice(SQL_OrderID As String, _prntype As PrintType, _isReportHistory As Boolean)
        prntype = _prntype
        OrderID = SQL_OrderID
        isReportHistory = _isReportHistory
        ' Centres inside the top-level control. Example: a height of 768 and a control of 400 give
        ' Top = 184.
        Me.Top = ObjectExtensions.ToInt((Me.TopLevelControl.Height - Me.Height) / 2)
        Me.Left = ObjectExtensions.ToInt((Me.TopLevelControl.Width - Me.Width) / 2)
        Me.Visible = True
        Me.BringToFront()
        LabelInvoiceID.Text = SQL_quiry1(String.Format("SELECT FacturaID  FROM Orders where OrderID={0}", OrderID))
        ' The fallback of 0 leaves the phone length effectively unlimited.
        PhoneTextBox.MaxLength = service.GetConfigInt(ConfigKey.LocalPhoneNumberLength, 0)
        ' Clears any earlier search. An empty box is under four characters, so no query runs.
        TextBoxSerch.Text = ""
        ' Every optional column except CompanyName and Phone is wrapped in isnull, so those values
        ' arrive as "". The WHERE on Orders keeps only customers joined to this order.
        Dim customerSql As String = String.Format("SELECT    isnull(Orders.ShipCustomerID,'') as ShipCustomerID,isnull( Orders.Remark,'') as Remark,Customers.CompanyName, 
					isnull( Orders.txtInvoice,'') as txtInvoice, isnull( Customers.Address,'') as Address, Customers.Phone,  
					isnull(Customers.TaxNumber,'') as TaxNumber,  isnull(Customers.PostalCode,'') as PostalCode, isnull(Customers.City,'') as City   
        FROM      Customers LEFT OUTER JOIN 
                Orders ON Customers.CustomerID = Orders.CustomerID  
        WHERE   Orders.OrderID = {0}", OrderID)


        Dim cmd = New SqlClient.SqlCommand()

        Dim DataReader As SqlClient.SqlDataReader
        Dim sqlConnection1 = New SqlClient.SqlConnection(G.ConnectionString)

        Try
            sqlConnection1.Open()
            cmd.Connection = sqlConnection1
            cmd.CommandText = customerSql
            DataReader = cmd.ExecuteReader()
            ' Each row overwrites the fields, so the last row read wins.
            While DataReader.Read()
                If DataReader("ShipCustomerID") IsNot Nothing Then
                    ShipCustomerID = DataReader("ShipCustomerID").ToString
                    ' Writing the ID into the search box fires TextChanged, which searches once
                    ' the ID has four or more characters.
                    TextBoxSerch.Text = ShipCustomerID
                End If
                CompanyNameTextBox.Focus()
                ' Invoice text already saved on the order takes priority over the customer record.
                ' At least five parts are needed. City is read from a sixth part, and cleared without one.
                If DataReader("txtInvoice") IsNot Nothing AndAlso DataReader("txtInvoice").ToString.Length > 0 Then
                    ' With fewer than five parts the index throws. The Catch then shows the
                    ' message, and later fields keep their old text.
                    Dim invoiceParts() As String = DataReader("txtInvoice").ToString.Split(New Char() {":"c})
                    CompanyNameTextBox.Text = invoiceParts(0)
                    TextBoxCif.Text = invoiceParts(1)
                    AdressTextBox.Text = invoiceParts(2)
                    PostalCodeTextBox.Text = invoiceParts(3)
                    PhoneTextBox.Text = invoiceParts(4)
                    If invoiceParts.Length > 5 Then
                        CityTextBox.Text = invoiceParts(5)
                    Else
                        CityTextBox.Text = ""
                    End If
                Else
                    ' The customer record is used only when it has an address. Otherwise
                    ' everything is cleared and the search tab is opened.
                    If DataReader("Address") IsNot Nothing AndAlso DataReader("Address").ToString.Length > 0 Then
                        CompanyNameTextBox.Text = If(DataReader("CompanyName") Is Nothing, "", DataReader("CompanyName").ToString)
                        TextBoxCif.Text = If(DataReader("TaxNumber") Is Nothing, "", DataReader("TaxNumber").ToString)
                        PhoneTextBox.Text = If(DataReader("Phone") Is Nothing, "", DataReader("Phone").ToString)
                        AdressTextBox.Text = If(DataReader("Address") Is Nothing, "", DataReader("Address").ToString)
                        PostalCodeTextBox.Text = If(DataReader("PostalCode") Is Nothing, "", DataReader("PostalCode").ToString)
                        CityTextBox.Text = DataReader("City").ToString
                    Else
                        ShipCustomerID = ""
                        TextBoxSerch.Text = ShipCustomerID
                        CompanyNameTextBox.Text = ""
                        TextBoxCif.Text = ""
                        PhoneTextBox.Text = ""
                        AdressTextBox.Text = ""
                        PostalCodeTextBox.Text = ""
                        CityTextBox.Text = ""
                        TabControl1.SelectedIndex = 1
                        ' Runs on a pool thread and waits half a second. Invoke is needed to move
                        ' focus back on the UI thread.
                        Task.Run(
                            Async Function()
                                Await Task.Delay(TimeSpan.FromMilliseconds(500))
                                Invoke(Sub() TextBoxSerch.Focus())
                            End Function)
                    End If
                End If
                txtRemark.Text = If(DataReader("Remark") Is Nothing, "", DataReader("Remark").ToString)
            End While
            DataReader.Close()

            sqlConnection1.Close()
        Catch ex As Exception
            ' Any load or parse error is reported in a message box, and the fields are still
            ' unlocked below.
            MsgBox(ex.Message)
        End Try
        CompanyNameTextBox.ReadOnly = False
        TextBoxCif.ReadOnly = CompanyNameTextBox.ReadOnly
        AdressTextBox.ReadOnly = CompanyNameTextBox.ReadOnly
        CityTextBox.ReadOnly = CompanyNameTextBox.ReadOnly
        PostalCodeTextBox.ReadOnly = CompanyNameTextBox.ReadOnly
        PhoneTextBox.ReadOnly = CompanyNameTextBox.ReadOnly
    End Sub
    ''' <summary>
    ''' Shows a status text and clears it one second later. The delay runs off the UI thread, so the
    ''' clear goes through Invoke.
    ''' </summary>
    Public Sub showMessage(msg As String)
        txtMessage.Text = msg
        Task.Run(Async Function()
                     Await Task.Delay(TimeSpan.FromSeconds(1))
                     Invoke(Sub() txtMessage.Text = "")
                 End Function)
    End Sub

End Class
