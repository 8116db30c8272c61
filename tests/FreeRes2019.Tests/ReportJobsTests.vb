Imports System.IO
Imports System.Windows.Forms
Imports DORVOLIO.Models.Entity
Imports DORVOLIO.Models.Restaurant
Imports DORVOLIO.Restaurant
Imports DORVOLIO.TicketBAI

''' <summary>
''' The report and day-closing jobs from the program's start. Each test begins on the same
''' day: yesterday order 100 (Factura 4, Mesa 3, 30.00 cash), today 101 (Factura 5, Mesa 1, 10.00 cash, VAT
''' 10 %, invoiced to ACME SL) and 102 (Factura 6, Mesa 2, 22.00 by card, VAT 21 %), all paid, no table open.
''' Their e-invoices carry no customer name, as a table's order has none; 102 also has a "Retorno" invoice.
''' </summary>
<Collection("Program state"), AnswersEnd>
Public Class ReportJobsTests
    Implements IClassFixture(Of OrderJobsProgram)

    ''' <summary>
    ''' The program fixture is shared by the tests of the class, so the constructor rebuilds the
    ''' data before each one and form state carries over between tests.
    ''' </summary>
    Private ReadOnly p As OrderJobsProgram
    Private ReadOnly today As String = Date.Today.ToString("yyyy-MM-dd")
    ''' <summary>Order 101's invoice data as the invoice panel saves it, and the title the reports give it.</summary>
    Private Const Acme = "ACME SL:B12345678:Calle Mayor 1:28001:600111222:Madrid", AcmeTitle = "->ACME SL (NIF B12345678)"

    Public Sub New(program As OrderJobsProgram)
        p = program
        ' Emptied before each test, including the history and app orders that earlier tests write.
        For Each t In {"Orders", "[Order Details]", "Orders_hitory", "Orders_hitory_Details", "E_Invoice", "ResAppOrders"}
            p.Server.Exec("DELETE FROM " & t)
        Next
        Dim yesterday = Date.Today.AddDays(-1).ToString("yyyy-MM-dd")
        ' @p0 to @p2 are the order timestamps and @p3 fills 101's txtInvoice with Acme. Order 100
        ' falls on yesterday at 21:00, so today's report lists only 101 and 102.
        p.Server.Exec("INSERT INTO Orders (OrderID, CustomerID, ShipCity, Status, FacturaID, AlbaranID, TaxInclude, OrderDate, RequiredDate, SubTotal, PayMode, Cash, VISA, PayOthers, Vouchers, EInvoiceUUID, txtInvoice) VALUES " &
               "(100, '3', 'Mesa 3', '已结账', 4, 0, 1, @p0, @p0, 30, 'Cash', 30, 0, 0, 0, NULL, NULL)," &
               "(101, '1', 'Mesa 1', '已结账', 5, 0, 1, @p1, @p1, 10, 'Cash', 10, 0, 0, 0, 'u101', @p3)," &
               "(102, '2', 'Mesa 2', '已结账', 6, 0, 1, @p2, @p2, 22, 'VISA', 0, 22, 0, 0, 'u102', NULL)",
               $"{yesterday} 21:00", $"{today} 13:00", $"{today} 14:00", Acme)
        ' Line totals equal each SubTotal: 3 x 10 = 30, 1 x 10 = 10 and 2 x 11 = 22.
        p.Server.Exec("INSERT INTO [Order Details] (OrderID, ProductID, UserCode, ProductName, Quantity, UnitPrice, Discount, Tax) VALUES " &
               "(100, 1, 'A12', 'Paella', 3, 10, 0, 0.1), (101, 1, 'A12', 'Paella', 1, 10, 0, 0.1), (102, 2, 'B1', 'Agua', 2, 11, 0, 0.21)")
        ' Each tuple is UUID, VAT rate, base, VAT, total and customer name. Base plus VAT gives
        ' the total (9.09 + 0.91 = 10, 18.18 + 3.82 = 22), and the Retorno row mirrors 102 with
        ' negative values.
        For Each inv In {("u101", 10D, 9.09D, 0.91D, 10D, CStr(Nothing)), ("u102", 21D, 18.18D, 3.82D, 22D, Nothing), ("u102", 21D, -18.18D, -3.82D, -22D, "Retorno")}
            Dim answer As New FacturasRespone With {.ErrorCodigo = 0, .ivas = New List(Of FacturasRespone.Iva) From {
                New FacturasRespone.Iva With {.tipo_iva = inv.Item2, ._base = inv.Item3, .cuota_iva = inv.Item4, .total = inv.Item5}}}
            Startup.fsql.Insert(New E_Invoice With {.UUID = inv.Item1, .CustomerName = inv.Item6, .ResponseTbai = answer}).ExecuteAffrows()
        Next
    End Sub

    ''' <summary>The rows of a report panel: title|table|amount|remark.</summary>
    Private Shared Function Shown(panel As FlowLayoutPanel) As String()
        Return panel.Controls.OfType(Of UcReportDay)().Select(Function(r) $"{r.ProductNameLb.Text}|{r.Quantity.Text}|{r.UnitPrice.Text.Trim()}|{r.Remark.Text}").ToArray()
    End Function

    ''' <summary>The day report of a date and status, chosen as the user does on tab 5.</summary>
    Private Sub ReportOf(day As Date, Optional status As Integer = 0)
        p.Form.TabControlMain.SelectedIndex = 5
        ' Each toggle is clicked only when its flag is set, which leaves the history and month
        ' modes so the day report is shown.
        If G.isReportHistory Then p.Form.btnReportHistory.PerformClick()
        If G.isReportMounth Then p.Form.btnReportMouth.PerformClick()
        p.Form.DateTimePicker1.Value = day
        ' Selecting a different index first forces a change even when status is already selected.
        ' Status 0 at index 0 goes to 1 then 0, and status 3 at index 3 goes to 0 then 3, with Mod
        ' 4 keeping the index among four positions.
        p.Form.ComboBox1.SelectedIndex = If(p.Form.ComboBox1.SelectedIndex = status, (status + 1) Mod 4, status)
        p.Form.ComboBox1.SelectedIndex = status
    End Sub

    ''' <summary>Closes the message boxes (MsgBox) the program shows next, keeping their texts.</summary>
    Private Shared Function CloseMessages() As List(Of String)
        Dim texts As New List(Of String)
        ' The list is returned at once and fills later, so callers start this before the click
        ' that shows the messages and read the list afterwards.
        Dim timer = AnswerTimer(100)
        AddHandler timer.Tick, Sub()
                                   For Each f In Application.OpenForms.OfType(Of Form)().Where(Function(x) x.Visible AndAlso x.GetType().Name = "MessageBoxForm").ToList()
                                       ' The text is read from the private field msgbox_text by
                                       ' reflection; if that field is absent, ?. yields Nothing
                                       ' and Nothing is added.
                                       texts.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(f)))
                                       f.Close()
                                   Next
                                   ' Polling stops once four texts have been collected; until then
                                   ' every visible box is closed.
                                   If texts.Count > 3 Then timer.Stop()
                               End Sub
        timer.Start()
        Return texts
    End Function

    ''' <summary>Closes the day with the button of tab 5.</summary>
    Private Sub CloseDay()
        p.Form.TabControlMain.SelectedIndex = 5
        p.Form.btnSaveToHistory.PerformClick()
    End Sub

    <Fact>
    Public Sub TheDayReportByDateAndStatusWithItsTotalsAndVat()
        ' 101 carries the Acme title because its txtInvoice is set, while 102 has no title.
        ReportOf(Date.Today)
        Assert.Equal({$"5{AcmeTitle}|Mesa 1|10.00 €|{today}", "6|Mesa 2|22.00 €|" & today}, Shown(p.Form.flpReportDay))
        Dim total = CType(p.Form.DataGridViewSum.DataSource, DataTable).Rows(0)
        ' 32 is 10 + 22, split as 10 cash and 22 VISA.
        Assert.Equal("2|0|32|10|22|0|0", String.Join("|", total.ItemArray))
        ' The VAT per rate of the e-invoices; the "Retorno" invoice stays out.
        Dim vat = p.Form.LabelIvaDetalis.Text.Split({Environment.NewLine}, StringSplitOptions.None)
        Assert.StartsWith("Tipo", vat(0))
        ' There is one line per rate from E_Invoice, and the negative Retorno invoice does not
        ' lower the 21 % line.
        Assert.Equal({" 10%    9.09    0.91     10.00", " 21%   18.18    3.82     22.00"}, vat.Skip(1))
        ReportOf(Date.Today.AddDays(-1))
        Assert.Equal({"4|Mesa 3|30.00 €|" & Date.Today.AddDays(-1).ToString("yyyy-MM-dd")}, Shown(p.Form.flpReportDay))
        ' Status index 2 lists none of today's orders.
        ReportOf(Date.Today, 2)
        Assert.Empty(Shown(p.Form.flpReportDay))
    End Sub

    <Fact>
    Public Sub TheHistoryByDayByOrderAndByMonth()
        ReportOf(Date.Today)
        ' Closing the day leaves the report in history, month and by-day modes together.
        CloseDay()
        Assert.True(G.isReportHistory AndAlso G.isReportMounth AndAlso G.isReportHistoryByDay)
        Dim yesterday = Date.Today.AddDays(-1)
        Dim days As New List(Of String)
        ' Yesterday's 30.00 appears only while it falls in the same month as today; on the first
        ' of a month it drops out.
        If yesterday.Month = Date.Today.Month Then days.Add($"{yesterday:yyyy-MM-dd}||30.00 €|Ticket:1")
        days.Add($"{today}||32.00 €|Ticket:2")
        Assert.Equal(days, Shown(p.Form.flpReportDay))
        ' These two toggles turn the history into the list of today's invoices, with the same rows
        ' the day report had.
        p.Form.btnHistoryByDay.PerformClick()
        p.Form.btnReportMouth.PerformClick()
        Assert.Equal({$"5{AcmeTitle}|Mesa 1|10.00 €|{today}", "6|Mesa 2|22.00 €|" & today}, Shown(p.Form.flpReportDay))
        ' The last row is Factura 6, order 102, whose history line is 2 Agua at 11.00.
        BtnClickII(p.Form.flpReportDay.Controls.OfType(Of UcReportDay)().Last().ProductNameLb.Tag.ToString())
        Assert.Equal({"Agua|2|11.00|"}, Shown(p.Form.flpReportDayDetalis))
    End Sub

    <Fact>
    Public Sub TheLinesOfAReportRowAndTheOpenOrders()
        ReportOf(Date.Today)
        ' Row "6" is order 102; clicking its tag makes 102 the order to reprint and fills
        ' flpReportDayDetalis with its lines.
        Dim row = p.Form.flpReportDay.Controls.OfType(Of UcReportDay)().First(Function(r) r.ProductNameLb.Text = "6")
        BtnClickII(row.ProductNameLb.Tag.ToString())
        Assert.Equal("102", G.Global_RePrintOrderID)
        Assert.Equal({"Agua|2|11.00|"}, Shown(p.Form.flpReportDayDetalis))
        ' 103 is an order with status '服务中' at 12.50 and appears in the pending list of tab 3.
        p.Server.Exec("INSERT INTO Orders (OrderID, CustomerID, ShipCity, Status, OrderDate, SubTotal) VALUES (103, '4', 'Mesa 4', '服务中', @p0, 12.5)", $"{today} 15:00")
        p.Form.TabControlMain.SelectedIndex = 3
        p.Form.btnOrderListOnPending.PerformClick()
        Assert.Equal({"103|Mesa 4|12.50 €|" & today}, Shown(p.Form.flpOrderList))
        ' An app order has no ShipCity, so its table column is empty.
        Startup.fsql.Insert(New ResAppOrders With {.OrderID = 900, .CustomerID = "5", .Status = OrderStatus.服务中, .OrderDate = Date.Today.AddHours(16), .SubTotal = 8}).ExecuteAffrows()
        p.Form.btnOrderListOnlyApp.PerformClick()
        Assert.Equal({"900||8.00 €|" & today}, Shown(p.Form.flpOrderList))
    End Sub

    <Fact>
    Public Sub ClosingTheDayMovesThePaidOrdersToTheHistoryAndKeepsTheNumbers()
        ' An order with status '服务中' blocks the day closing; Dialog1 shows the refusal and OK
        ' dismisses it.
        p.Server.Exec("INSERT INTO Orders (OrderID, CustomerID, ShipCity, Status, OrderDate) VALUES (103, '4', 'Mesa 4', '服务中', @p0)", $"{today} 15:00")
        Dim refusal = ""
        OrderJobsProgram.Answer(Of Dialog1)(Sub(d)
                                                refusal = d.LabelInfo.Text
                                                d.btnOK.PerformClick()
                                            End Sub)
        CloseDay()
        Assert.Equal("请先把餐台账单先处理完毕！", refusal)
        ' Row joins columns with | and rows with ;, giving "" for no rows. After the refusal all
        ' four orders remain and the history is empty.
        Assert.Equal({"4", ""}, {p.Server.Row("SELECT count(*) FROM Orders"), p.Server.Row("SELECT OrderID FROM Orders_hitory")})
        p.Server.Exec("DELETE FROM Orders WHERE OrderID = 103")
        CloseDay()
        ' In the history each OrderID takes its Factura number (100 becomes 4, 101 becomes 5, 102
        ' becomes 6), and 101 keeps its Acme invoice data.
        Assert.Equal($"4|4|30.0000|Mesa 3|;5|5|10.0000|Mesa 1|{Acme};6|6|22.0000|Mesa 2|", p.Server.Row("SELECT OrderID, FacturaID, SubTotal, ShipCity, txtInvoice FROM Orders_hitory ORDER BY OrderID"))
        Assert.Equal("4|Paella|3|10.0000;5|Paella|1|10.0000;6|Agua|2|11.0000", p.Server.Row("SELECT OrderID, ProductName, Quantity, UnitPrice FROM Orders_hitory_Details ORDER BY OrderID"))
        ' Orders keeps a single row holding Factura 6 and order 102 with an empty status, and all
        ' order lines are gone.
        Assert.Equal({"6|0|102|", ""}, {p.Server.Row("SELECT FacturaID, AlbaranID, OrderID, Status FROM Orders"), p.Server.Row("SELECT * FROM [Order Details]")})
        ' The next table opened gets 103, so order numbers continue after the closing.
        Assert.Equal("103", p.OpenTable("Mesa 5"))
    End Sub

    <Fact>
    Public Sub TheInvoiceDataOfAPastOrder()
        ReportOf(Date.Today)
        ' The row starting with "5" is order 101, the one invoiced to ACME.
        BtnClickII(p.Form.flpReportDay.Controls.OfType(Of UcReportDay)().First(Function(r) r.ProductNameLb.Text.StartsWith("5")).ProductNameLb.Tag.ToString())
        p.Form.btnModifyInvoiceDates.PerformClick()
        Assert.True(UcInvoiceInfo1.Visible)
        Assert.Equal("5", UcInvoiceInfo1.LabelInvoiceID.Text)
        ' Opening the invoice data leaves no order chosen for reprint.
        Assert.Null(G.Global_RePrintOrderID)
        ' Hidden again because the next test works on the same shared form.
        UcInvoiceInfo1.Visible = False
    End Sub

    <Fact>
    Public Sub TheLoadedReportGoesToAnExcelFileOnTheDesktop()
        ' A new folder for each run is named in XDG_DESKTOP_DIR and serves as the desktop the
        ' export writes to.
        Dim desktop = Path.Combine(Path.GetTempPath(), "desktop-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(desktop)
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", desktop)
        ReportOf(Date.Today)
        ' Started before the click so the success message is caught and closed.
        Dim messages = CloseMessages()
        p.Form.btnReportExcel.PerformClick()
        Assert.Equal("日报表.xlsx 导出到桌面成功", messages.First())
        Dim rows = MiniExcelLibs.MiniExcel.Query(Path.Combine(desktop, "日报表.xlsx"), True).Cast(Of IDictionary(Of String, Object))().ToList()
        Assert.Equal({"Date", "Title", "Factura", "Mesa", "SubTotal", "Cash", "VISA", "PayOthers", "Vouchers"}, rows(0).Keys.ToArray())
        ' The rows follow the day report, plus a TOTAL row of 10 + 22 = 32; 101's Title is the
        ' Acme title.
        Assert.Equal({$"{AcmeTitle}|5|Mesa 1|10", "|6|Mesa 2|22", "||TOTAL|32"}, rows.Select(Function(r) $"{r("Title")}|{r("Factura")}|{r("Mesa")}|{r("SubTotal")}").ToArray())
    End Sub

    <Fact>
    Public Sub TheSalesRankingsAndTheirExport()
        ' The ranking reads UnitsOnOrder from Products: 5 for Paella and 2 for Agua.
        p.Server.Exec("UPDATE Products SET UnitsOnOrder = 5 WHERE UserCode = 'A12'")
        p.Server.Exec("UPDATE Products SET UnitsOnOrder = 2 WHERE UserCode = 'B1'")
        p.Form.TabControlMain.SelectedIndex = 8
        ' The admin login on tab 8 comes before the ranking button of tab 5, and that button moves
        ' the form to tab 9.
        p.Form.TextBoxAdminPW.Text = G.AdminPW
        p.Form.btnLogin.PerformClick()
        p.Form.TabControlMain.SelectedIndex = 5
        p.Form.btnOrderTop.PerformClick()
        Assert.Equal(9, p.Form.TabControlMain.SelectedIndex)
        ' Each row shows product, units, total and category. The category ranking below has one
        ' product per category here, so its figures are the same.
        Assert.Equal({"Paella|5|62.50|Cocina", "Agua|2|4.00|Bebidas"}, Shown(p.Form.FlowLayoutPanel1))
        p.Form.btn类别销售排行.PerformClick()
        Assert.Equal({"Cocina|5|62.50|", "Bebidas|2|4.00|"}, Shown(p.Form.FlowLayoutPanel1))
        Dim desktop = Path.Combine(Path.GetTempPath(), "desktop-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(desktop)
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", desktop)
        ' Switches back to the product ranking before the export, whose file holds category,
        ' product, units and the total as a number (62.5, 4).
        p.Form.btn销售排行.PerformClick()
        Dim messages = CloseMessages()
        p.Form.btn导出.PerformClick()
        Dim rows = MiniExcelLibs.MiniExcel.Query(Path.Combine(desktop, "销售排行榜.xlsx"), True).Cast(Of IDictionary(Of String, Object))().ToList()
        Assert.Equal({"Cocina|Paella|5|62.5", "Bebidas|Agua|2|4"}, rows.Select(Function(r) $"{r("CategoryName")}|{r("ProductName")}|{r("UnitsOnOrder")}|{r("Total")}").ToArray())
    End Sub
End Class
