Imports System.Windows.Forms
Imports DORVOLIO.EnumsRes
Imports DORVOLIO.Restaurant

''' <summary>
''' The invoice, payment, split and print-group jobs on the program of OrderJobsProgram,
''' each on an order of three dishes: 2 x Paella 12.50 and 1 x Agua 2.00, 27.00 in all.
''' </summary>
<Collection("Program state")>
Public Class PaymentJobsTests
    Implements IClassFixture(Of OrderJobsProgram)

    Private ReadOnly p As OrderJobsProgram
    Private ReadOnly svc As New Rservice
    ''' <summary>Every printer of configWeb, printing on: tickets go there, not to the preview and its message box.</summary>
    Private Shared printer As PrinterStandIn

    Public Sub New(program As OrderJobsProgram)
        p = program
        If printer Is Nothing Then printer = New PrinterStandIn()
        For Each key In {ConfigKey.Printer, ConfigKey.PrinterCook, ConfigKey.PrinterBar, ConfigKey.PrinterInvoice}
            svc.SetConfig(key, printer.Setting)
        Next
        svc.SetConfig(ConfigKey.PrintEnable, "1")
        G.CFG_Printer = Nothing
    End Sub

    ''' <summary>The first print job since the first count jobs that holds the text, once it has arrived.</summary>
    Private Shared Function Ticket(count As Integer, text As String, Optional at As PrinterStandIn = Nothing) As String
        at = If(at, printer)
        OrderJobsProgram.WaitFor(Function() at.Jobs().Skip(count).Any(Function(j) j.Contains(text)))
        Return at.Jobs().Skip(count).FirstOrDefault(Function(j) j.Contains(text))
    End Function

    ''' <summary>Opens the table, orders A12 twice and B1 on their tiles, the kitchen and bar tickets taken as sent.</summary>
    Private Function Order3(table As String) As String
        Dim id = p.OpenTable(table)
        p.Press("A12")
        p.Press("A12")
        p.Press("B1")
        p.Server.Exec("UPDATE [Order Details] SET Action = '', PrnQty = 0 WHERE OrderID=@p0", id)
        Return id
    End Function

    ''' <summary>Presses the pay-mode button of the link and waits for the pay panel to put the total in its box.</summary>
    Private Function Pay(link As String) As UcPay
        p.Form.flpPay.Controls.OfType(Of Button)().First(Function(b) b.Tag.ToString() = "flpPay:" & link).PerformClick()
        Assert.True(OrderJobsProgram.WaitFor(Function() UcPay1.Visible AndAlso UcPay1.TextBoxTTOTAL.Text = FormatNumber(27, 2) AndAlso
            If(link = "VISA", UcPay1.TextBoxVISA, UcPay1.TextBoxCash).Text = FormatNumber(27, 2)))
        Return UcPay1
    End Function

    ''' <summary>The sales count (the ranking's) adds each dish's quantity once; the paid table is free and opens a new order.</summary>
    <Fact>
    Public Sub PayingInCashMarksTheOrderPaidCountsTheDishesOpensTheDrawerAndFreesTheTable()
        Dim before = p.Server.Row("SELECT UnitsOnOrder FROM Products ORDER BY UserCode").Split(";"c).Select(Function(x) CDec(x)).ToArray()
        ' A printer of its own: on the shared one the kitchen ticket of this order at times never came (after the drawer pulses of earlier payments).
        Dim own As New PrinterStandIn()
        For Each key In {ConfigKey.Printer, ConfigKey.PrinterCook, ConfigKey.PrinterBar, ConfigKey.PrinterInvoice}
            svc.SetConfig(key, own.Setting)
        Next
        G.CFG_Printer = Nothing
        Dim id = Order3("Mesa 1")
        Dim count = own.Jobs().Count
        Dim panel = Pay("Cash")
        panel.TextBoxCash.Text = "20"
        Assert.Equal({"-7.00", "7.00"}, {panel.TextBoxChange.Text, panel.TextBoxNeedPay.Text})
        panel.ButtonPayOk.PerformClick()
        Assert.Equal("服务中", p.Server.Row("SELECT Status FROM Orders WHERE OrderID=@p0", id))
        panel.TextBoxCash.Text = "50"
        Assert.Equal("23.00", panel.TextBoxChange.Text)
        panel.ButtonPayOk.PerformClick()
        Assert.True(OrderJobsProgram.WaitFor(Function() Not panel.ButtonPayOk.Enabled))
        Assert.Equal("已结账|Dinero.|27|0", p.Server.Row("SELECT Status, PayMode, CAST(Cash AS int), CAST(VISA AS int) FROM Orders WHERE OrderID=@p0", id))
        Dim after = p.Server.Row("SELECT UnitsOnOrder FROM Products ORDER BY UserCode").Split(";"c).Select(Function(x) CDec(x)).ToArray()
        Assert.Equal({before(0) + 2, before(1) + 1}, after)
        Assert.Contains("27.00", Ticket(count, "Paella", own))
        Assert.NotNull(Ticket(count, ChrW(27) & "p", own))
        Assert.Equal(0, p.Form.TabControlMain.SelectedIndex)
        Dim again = p.OpenTable("Mesa 1")
        Dim tile = p.Form.flpDesk.Controls.OfType(Of UcDesk)().First(Function(d) d.DeskName.Text = "Mesa 1")
        Assert.Equal({"", ""}, {tile.DeskStatus.Text, tile.DeskTotal.Text})
        Assert.Equal("1|服务中", p.Server.Row("SELECT CustomerID, Status FROM Orders WHERE OrderID=@p0 AND OrderID > @p1", again, id))
    End Sub

    ''' <summary>A split payment names each means in PayMode and keeps each amount; card gives an invoice number.</summary>
    <Fact>
    Public Sub SplitPaymentCashAndCard()
        Dim id = Order3("Mesa 2")
        Dim panel = Pay("VISA")
        panel.TextBoxVISA.Text = "17"
        panel.TextBoxCash.Text = "10"
        Assert.Equal({"0.00", "0.00"}, {panel.TextBoxChange.Text, panel.TextBoxNeedPay.Text})
        panel.ButtonPayOk.PerformClick()
        Assert.True(OrderJobsProgram.WaitFor(Function() Not panel.ButtonPayOk.Enabled))
        Assert.Equal("已结账|Dinero.VISA.|10|17|True", p.Server.Row("SELECT Status, PayMode, CAST(Cash AS int), CAST(VISA AS int), CASE WHEN FacturaID > 0 THEN 'True' END FROM Orders WHERE OrderID=@p0", id))
        ' Amounts with cents, typed and paid where the decimal separator is a comma.
        id = Order3("Mesa 11")
        OrderJobsProgram.InSpanish(Sub()
                                       panel = Pay("VISA")
                                       panel.TextBoxVISA.Text = "17,50"
                                       panel.TextBoxCash.Text = "9,50"
                                       panel.ButtonPayOk.PerformClick()
                                       Assert.True(OrderJobsProgram.WaitFor(Function() Not panel.ButtonPayOk.Enabled))
                                   End Sub)
        Assert.Equal("已结账|9.5000|17.5000", p.Server.Row("SELECT Status, Cash, VISA FROM Orders WHERE OrderID=@p0", id))
    End Sub

    <Fact>
    Public Sub InvoiceDataMakeACustomerAndPrintOnTheInvoice()
        Dim id = Order3("Mesa 3")
        BtnClickII("btnInvoice")
        Dim inv = UcInvoiceInfo1
        Assert.True(inv.Visible)
        inv.CompanyNameTextBox.Text = "ACME"
        inv.TextBoxCif.Text = "B123"
        inv.PhoneTextBox.Text = "600111222"
        inv.CityTextBox.Text = "Bilbao"
        inv.ButtonOK.PerformClick()
        Assert.Equal("600111222|ACME|B123|Bilbao", p.Server.Row("SELECT CustomerID, CompanyName, TaxNumber, City FROM Customers WHERE Phone='600111222'"))
        Assert.Equal("ACME:B123:::600111222:Bilbao|600111222", p.Server.Row("SELECT txtInvoice, ShipCustomerID FROM Orders WHERE OrderID=@p0", id))
        inv.TextBoxSerch.Text = "B123"
        Assert.Equal(1, inv.DataGridView1.Rows.Count)
        inv.CompanyNameTextBox.Text = "L'ACME SL"
        inv.ButtonOK.PerformClick()
        Assert.Equal("L'ACME SL", p.Server.Row("SELECT CompanyName FROM Customers WHERE Phone='600111222'"))
        Dim count = printer.Jobs().Count
        inv.ButtonPrnInvoice.PerformClick()
        Dim bill = Ticket(count, "Cliente:")
        Assert.Contains("ACME SL", bill)
        Assert.Contains("CIF: B123", bill)
        Assert.NotEqual("", p.Server.Row("SELECT FacturaID FROM Orders WHERE OrderID=@p0 AND FacturaID > 0", id))
        ' The next order, with no invoice data of its own, shows none of this one's.
        Order3("Mesa 16")
        BtnClickII("btnInvoice")
        Assert.Equal({"", ""}, {inv.CompanyNameTextBox.Text, inv.CityTextBox.Text})
    End Sub

    <Fact>
    Public Sub InvoiceNumberOnTheSecondButtonThenChangedRefusingADuplicate()
        svc.SetConfig(ConfigKey.ModInvoiceNoEnable, "1")
        ' An earlier invoice of the main series: its label is the schema's default, empty.
        p.Server.Exec("INSERT INTO Orders (OrderID, CustomerID, Status, FacturaID) VALUES (703, '99', '已结账', 119)")
        Dim id = Order3("Mesa 4")
        Dim count = printer.Jobs().Count
        BtnClickII("btnInvoice2")
        Dim first = p.Server.Row("SELECT FacturaID FROM Orders WHERE OrderID=@p0", id)
        Assert.Equal(p.Server.Row("SELECT MAX(FacturaID) FROM Orders"), first)
        Assert.Contains(first, Ticket(count, "27.00"))
        Assert.True(OrderJobsProgram.WaitFor(Function() p.Form.LabelOrderID.Text = $"{id}- []{first}"))
        Dim refusal = ""
        OrderJobsProgram.Answer(Of DialogChangeInvoiceNo)(
            Sub(d)
                OrderJobsProgram.Answer(Of Dialog1)(
                    Sub(msg)
                        refusal = msg.LabelInfo.Text
                        msg.btnOK.PerformClick()
                        d.TextBoxFacturaNO.Text = "150"
                        d.btnOK.PerformClick()
                    End Sub)
                d.TextBoxFacturaNO.Text = "119"
                d.btnOK.PerformClick()
            End Sub)
        BtnClickII("ChangeInvoiceNo")
        Assert.StartsWith("发票号已存在", refusal)
        Assert.Equal({"150", $"{id}- []150"}, {p.Server.Row("SELECT FacturaID FROM Orders WHERE OrderID=@p0", id), p.Form.LabelOrderID.Text})
    End Sub

    ''' <summary>Under the miniFace share an order gets the next invoice number; at or over it the next delivery-note number.</summary>
    <Fact>
    Public Sub NextFacturaAndAlbaranByTheMiniFaceShare()
        p.Server.Exec("INSERT INTO Orders (OrderID, CustomerID, Status, SubTotal, AlbaranID, RequiredDate) VALUES (802, '99', '已结账', 100000, 30, @p0), (803, '99', '已结账', 10, NULL, @p0), (804, '99', '已结账', 10, NULL, @p0)", Date.Today.ToString("yyyy-MM-dd"))
        Dim maxF = CInt(p.Server.Row("SELECT isnull(MAX(FacturaID), 0) FROM Orders"))
        Assert.True(svc.PrintAuto(803, False, False, 50))
        Assert.Equal((maxF + 1).ToString(), p.Server.Row("SELECT FacturaID FROM Orders WHERE OrderID=803"))
        Dim maxA = CInt(p.Server.Row("SELECT isnull(MAX(AlbaranID), 0) FROM Orders"))
        Assert.False(svc.PrintAuto(804, False, False, 0))
        Assert.Equal("|" & (maxA + 1).ToString(), p.Server.Row("SELECT FacturaID, AlbaranID FROM Orders WHERE OrderID=804"))
    End Sub

    <Fact>
    Public Sub SplittingTheTicketMovesTheDishesToANewOrderOfTheTable()
        Dim id = Order3("Mesa 5")
        OrderJobsProgram.Answer(Of FormSplitTicket)(
            Sub(f)
                f.DgvLines.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells("UserCode").Value.ToString() = "A12").Cells("拆出").Value = 1
                f.btnOK.PerformClick()
            End Sub)
        BtnClickII("btnSplitTicket")
        Dim newId = G.Global_OrderID_SplitTicket
        Assert.Equal("5|12.5000", p.Server.Row("SELECT CustomerID, SubTotal FROM Orders WHERE OrderID=@p0", newId))
        Assert.Equal("A12|1", p.Server.Row("SELECT UserCode, CAST(SUM(Quantity) AS int) FROM [Order Details] WHERE OrderID=@p0 GROUP BY UserCode", newId))
        Assert.Equal("14.5000", p.Server.Row("SELECT SubTotal FROM Orders WHERE OrderID=@p0", id))
        Assert.Equal("A12|1.00;B1|1.00", p.Server.Row("SELECT UserCode, Quantity FROM [Order Details] WHERE OrderID=@p0 ORDER BY UserCode", id))
        Assert.Equal("14.50", p.Form.LabelTotal.Text)
    End Sub

    <Fact>
    Public Sub PrintGroupTotalsOnTheCalcReportButton()
        svc.SetConfig(ConfigKey.OrderByPrintGroup, "1")
        p.Server.Exec("UPDATE Categories SET PrintGroup = CategoryID")
        Order3("Mesa 6")
        BtnClickII("refreshOrder")
        Assert.Equal("1: 25.00" & Environment.NewLine & "2: 2.00", p.Form.btnCalcReport.Text)
        svc.SetConfig(ConfigKey.OrderByPrintGroup, "0")
    End Sub
End Class
