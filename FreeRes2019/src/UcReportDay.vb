' A user control that shows one row of a report, in one of four kinds: an order summary, an order
' detail line, a product's units on order, or a category's units on order. The caller picks the
' kind by calling one Init method. Each Init method names the control with the given index and
' fills its labels. The constructor wires every label's click to ModuleMain.BtnClick. InitReport
' gives all labels the same tag, so a click anywhere on the row passes the same order reference.
Imports DORVOLIO.EnumsRes
Imports DORVOLIO.Models.Dto
Imports DORVOLIO.Models.Restaurant
Imports DORVOLIO.Restaurant

Public Class UcReportDay

    ''' <summary>
    ''' Reads the config settings that InitReport needs: the cash/VISA breakdown flag and the
    ''' currency text.
    ''' </summary>
    Private service As New Rservice
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        AddHandler ProductNameLb.MouseClick, AddressOf ModuleMain.BtnClick
        AddHandler Remark.MouseClick, AddressOf ModuleMain.BtnClick
        AddHandler Quantity.MouseClick, AddressOf ModuleMain.BtnClick
        AddHandler UnitPrice.MouseClick, AddressOf ModuleMain.BtnClick
        AddHandler Status.MouseClick, AddressOf ModuleMain.BtnClick
    End Sub


    ''' <summary>
    ''' The main label is chosen in this order: e-invoice number, then the factura ID if it is above
    ''' 0, then, for date-split history reports or order ID 0, the date with the ticket count in
    ''' Remark. If none applies, the order ID stays. Example: no e-invoice and FacturaID 12 shows
    ''' FacturaIDStr, and Remark keeps the order date.
    ''' </summary>
    Public Sub InitReport(NO As Integer, res As ResReportFull, item As ResReport)
        Name = "ReportDay" & NO
        ProductNameLb.Text = item.OrderID.ToString
        Remark.Text = item.OrderDateStr
        If Not String.IsNullOrWhiteSpace(item.EInvoiceNumber) Then
            ProductNameLb.Text = item.EInvoiceNumber
        ElseIf item.FacturaID.GetValueOrDefault > 0 Then
            ProductNameLb.Text = item.FacturaIDStr
        ElseIf res.报表类型 = 报表类型.历史报表_按日期分开 OrElse item.OrderID = 0 Then
            ProductNameLb.Text = item.OrderDateStr
            Remark.Text = item.TicketCountStr
        End If

        Quantity.Text = item.CustomerID
        ' When ShipCity differs from CustomerID, it replaces it in the Quantity label.
        If item.ShipCity <> item.CustomerID Then
            Quantity.Text = item.ShipCity
        End If
        ProductNameLb.Text &= item.InvoiceTitle
        Status.Text = item.Status.ToString()
        ' A non-numeric subtotal leaves the price blank and skips the payment breakdown.
        If Rservice.IsNumeric(item.SubTotal) Then


            Dim hasPayDetails = service.GetConfigBool(ConfigKey.reportHistoryWithRecivedDetails)
            If hasPayDetails Then
                Status.Text = $"E: {格式化金额(item.Cash)} V:{格式化金额(item.VISA)}{Environment.NewLine}{item.Status}"
                ' Uses a smaller font so the two-line text fits.
                Status.Font = New Font(Status.Font.FontFamily, 10)
            End If
            UnitPrice.Text = FormatNumber(item.SubTotal, 2) & $" {service.GetConfig(ConfigKey.PrintStrCurrency)}"
        Else
            UnitPrice.Text = ""
        End If
        '////获取详情
        ProductNameLb.Tag = "ReportDaySelect:" & item.OrderID

        Dim tooltipText = $"{item.OrderDateStrFull}{Environment.NewLine}{item.txtInvoice}{Environment.NewLine}{item.EInvoiceNumber}{Environment.NewLine}{item.IvaDetalles}{Environment.NewLine}{item.EInvoiceUUID}{Environment.NewLine}{item.EInvoiceNote}"
        Dim toolTip1 As New ToolTip()
        toolTip1.SetToolTip(ProductNameLb, tooltipText)
        Dim toolTipStatus As New ToolTip()
        toolTipStatus.SetToolTip(Status, tooltipText)
        Dim toolTipRemark As New ToolTip()
        toolTipRemark.SetToolTip(Remark, tooltipText)

        ' Every label gets the same tag, so the shared click handler can tell which order a click
        ' refers to.
        Remark.Tag = ProductNameLb.Tag
        Quantity.Tag = ProductNameLb.Tag
        UnitPrice.Tag = ProductNameLb.Tag
        Status.Tag = ProductNameLb.Tag
    End Sub
    ''' <summary>
    ''' Creates its own Rservice on each call because it is Shared. The value must not be Nothing,
    ''' since ToString is called on it.
    ''' </summary>
    Public Shared Function 格式化金额(value As Object) As String
        Dim service As New Rservice
        Return FormatNumber(value.ToString, 2) & $" {service.GetConfig(ConfigKey.PrintStrCurrency)}"
    End Function
    Public Sub InitDayDetalis(NO As Integer, item As Orders_hitory_Details)
        Name = "ReportDayDetalis" & NO
        ProductNameLb.Text = item.ProductName
        Dim toolTip1 As New ToolTip()
        toolTip1.SetToolTip(ProductNameLb, $"{item.Tax}")
        ' Whole number with digit grouping off, so 1234 shows as "1234".
        Quantity.Text = FormatNumber(item.Quantity, 0, TriState.UseDefault, TriState.UseDefault, TriState.False)
        UnitPrice.Text = FormatNumber(item.UnitPrice, 2)
    End Sub
    Public Sub InitProductUnitsOnOrder(NO As Integer, item As ResProducts)
        Name = "ReportProductUnitsOnOrder" & NO
        ProductNameLb.Text = item.ProductName
        Remark.Text = item.CategoryName
        Dim toolTip1 As New ToolTip()
        toolTip1.SetToolTip(ProductNameLb, $"{item.Tax}")
        Quantity.Text = FormatNumber(item.UnitsOnOrder, 0, TriState.UseDefault, TriState.UseDefault, TriState.False)
        ' Line total is unit price times units on order, with a missing count taken as 0. Example:
        ' 2.50 × 4 gives "10.00".
        UnitPrice.Text = FormatNumber(CDbl(item.UnitPrice) * item.UnitsOnOrder.GetValueOrDefault, 2)
    End Sub

    ''' <summary>
    ''' Shows the category's unit price as given, without multiplying it, and reuses the product
    ''' variant's name prefix.
    ''' </summary>
    Public Sub InitCategoryUnitsOnOrder(NO As Integer, item As ResProducts)
        Name = "ReportProductUnitsOnOrder" & NO
        ProductNameLb.Text = item.CategoryName
        Dim toolTip1 As New ToolTip()
        toolTip1.SetToolTip(ProductNameLb, $"{item.Tax}")
        Quantity.Text = FormatNumber(item.UnitsOnOrder, 0, TriState.UseDefault, TriState.UseDefault, TriState.False)
        UnitPrice.Text = FormatNumber(item.UnitPrice, 2)
    End Sub

End Class
