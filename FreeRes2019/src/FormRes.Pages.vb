Imports DORVOLIO.EnumsRes
Imports DORVOLIO.Restaurant
Imports DORVOLIO.Services

Partial Public Class FormRes
    Inherits System.Windows.Forms.Form

    ''' <summary>The quantity saves run one at a time, so that two quick presses on a dish keep it on one line.</summary>
    Private Shared ReadOnly saveLock As New Object

    ''' <summary>
    ''' Saves a quantity change made on the order screen (AddToOrders, UcOrderDetailsRemark). A dish is one line
    ''' of the order: the first time it is added with its product's name, price, tax and the kitchen or bar its
    ''' category prints to; later its Quantity and PrnQty (still to print) change by the difference Quantity -
    ''' QuantityOrg, and a line sent already (no routing left) is routed again for the change. A line back at 0
    ''' with nothing to print is dropped. The order total is then recomputed and the order page shows the
    ''' lines and the total as 刷新 does. Runs on its own thread.
    ''' </summary>
    Public Shared Sub ThreadProcess(o As Object)
        Dim q = CType(o, Rservice.AddOrderQty)
        Dim diff As Integer = q.Quantity - q.QuantityOrg
        If diff = 0 Then Exit Sub
        Dim price As Decimal? = If(q.UnitPrice, ClassOrders.OrdersMenuCache?.FirstOrDefault(Function(m) m.UserCode = q.UserCode)?.UnitPrice)
        Dim routing = "(SELECT TOP 1 CASE WHEN c.PrintCookTicket = 1 THEN 'Cook' WHEN c.PrintCookTicketII = 1 THEN 'Cook2' WHEN c.PrintCookTicket2 = 1 THEN 'Bar' ELSE '' END " &
            "FROM Products p LEFT OUTER JOIN Categories c ON p.CategoryID = c.CategoryID WHERE p.UserCode = @UserCode)"
        Dim update = "UPDATE [Order Details] SET Quantity = Quantity + @Qty, PrnQty = ISNULL(PrnQty, 0) + @Qty, " &
            $"[Action] = CASE WHEN ISNULL([Action], '') = '' THEN {routing} ELSE [Action] END WHERE OrderID = @OrderID AND UserCode = @UserCode"
        Dim insert = "INSERT INTO [Order Details] (OrderID, ProductID, UserCode, ProductName, Quantity, UnitPrice, Discount, Tax, PrnQty, Action) " &
            $"SELECT TOP 1 @OrderID, p.ProductID, p.UserCode, p.ProductName, @Qty, ISNULL(@Price, p.UnitPrice), 0, p.Tax, @Qty, {routing} " &
            "FROM Products p WHERE p.UserCode = @UserCode"
        Dim drop = "DELETE FROM [Order Details] WHERE OrderID = @OrderID AND UserCode = @UserCode AND Quantity = 0 AND ISNULL(PrnQty, 0) = 0"
        Try
            SyncLock saveLock
                Using cn As New SqlClient.SqlConnection(G.ConnectionString)
                    cn.Open()
                    Dim run = Function(sql As String)
                                  Using cmd As New SqlClient.SqlCommand(sql, cn)
                                      cmd.Parameters.AddWithValue("@OrderID", q.OrderID)
                                      cmd.Parameters.AddWithValue("@Qty", diff)
                                      cmd.Parameters.AddWithValue("@Price", If(price, CObj(DBNull.Value)))
                                      cmd.Parameters.AddWithValue("@UserCode", If(q.UserCode, ""))
                                      Return cmd.ExecuteNonQuery()
                                  End Using
                              End Function
                    If run(update) = 0 Then run(insert)
                    run(drop)
                End Using
                Dim total = New Rservice().OrderTotal(q.OrderID, True)
                Dim form = Application.OpenForms.OfType(Of FormRes)().FirstOrDefault()
                form?.BeginInvoke(Sub() form.ShowSavedOrder(q.OrderID.ToString(), total))
            End SyncLock
        Catch ex As Exception
            log("ThreadProcess: " & ex.Message, q.UserCode)
        End Try
    End Sub

    ''' <summary>After a save: the order's lines and 合计, as 刷新 shows them, while that order is the one open.</summary>
    Private Sub ShowSavedOrder(orderID As String, total As Decimal)
        If orderID <> G.Global_LastOrderID Then Exit Sub
        ClassOrders.refreshOrderDetalis(orderID, page2_L_panel_flpOrderDetalis, Nothing)
        LabelTotal.Text = FormatNumber(total, 2)
    End Sub

    ''' <summary>Shows the pages only an administrator may open (menu, customers, report, functions); the
    ''' configuration button stays, and leads to the lock page while no administrator is logged in.</summary>
    Private Sub checkAdmin()
        For Each b In {btnLeft3, btnLeft5, btnLeft6, btnLeft7}
            b.Enabled = G.isAdmin
        Next
        TextBoxAdminPW.Text = ""
    End Sub

    ''' <summary>Runs one task of the print queue (TaskList), written as "printtype=orderID", e.g. "ticket=123".</summary>
    Private Sub selectWebFun(task As String())
        If task.Length > 1 Then BtnClickII(BtnFunction.printTicketTaskList, {"printTicketTaskList", task(0), task(1)})
    End Sub

    ''' <summary>Start-up work of the order page and reports, run on its own thread and done on the UI thread:
    ''' the order toolbar after the designer's buttons in flpPay, as a language switch builds it, and the day report.</summary>
    Private Sub initMain()
        Me.Invoke(Sub()
                      flpPayCtrlConut = flpPay.Controls.Count
                      initPayToolbar()
                      loadReportDayList()
                  End Sub)
        log("初始化线程Main完成", (Now - starttime).TotalMilliseconds.ToString())
    End Sub

    Private Sub init4MenuEdit()
        ClassCategorie.initCategoryEdit(flpCategoryEdit)
        ClassCategorie.refreshCategoryEdit(flpCategoryEdit)
        ClassProduct.initMenuEdit(flpMenuEdit)
        log("初始化线程4完成-flpMenuEdit", (Now - starttime).TotalMilliseconds.ToString())
    End Sub

    Private Sub init5CustomerEdit()
        延时加载初始化编辑客户()
        log("初始化线程5完成-flpClients", (Now - starttime).TotalMilliseconds.ToString())
    End Sub

    Private Sub btnUsers_Click(sender As Object, e As EventArgs) Handles btnUsers.Click
        FormUsers.Show()
    End Sub

    Private Async Sub init6Config()
        ' Each printer combo lists the printers configWeb holds, so one can be chosen for another role.
        Dim printers = {"Printer", "PrinterCook", "PrinterCookII", "PrinterBar", "PrinterInvoice", "PrinterA0", "PrinterA1", "PrinterA2", "PrinterA3", "PrinterA4", "PrinterA5"}.
            Select(Function(k) service.GetConfig(k)).Where(Function(p) p <> "").Distinct().ToArray()
        For Each cb In {PrinterDirectPrint, cbPrinterCook, cbPrinterCookII, cbPrinterBar, cbPrinterInvoice, cbPrnA0, cbPrnA1, cbPrnA2, cbPrnA3, cbPrnA4, cbPrnA5}
            cb.Items.Clear()
            cb.Items.AddRange(printers)
        Next
        UcSerchConfig.type = BtnFunction.ConfigSerch
        Await ClassConfig.initConfig(flpConfig)
        ClassConfig.refreshConfig(flpConfig)
        log("初始化线程6完成-flpConfig", (Now - starttime).TotalMilliseconds.ToString())
    End Sub

    ''' <summary>The left buttons open the page of TabControlMain their Tag names (0..7); the configuration
    ''' page (7) leads to the lock page (8) while no administrator is logged in.</summary>
    Private Sub btnLeft_Click(sender As Object, e As EventArgs) Handles btnLeft1.Click, btnLeft2.Click, btnLeft3.Click, btnLeft4.Click, btnLeft5.Click, btnLeft6.Click, btnLeft7.Click, btnLeft8.Click
        Dim page As Integer = CInt(sender.Tag)
        TabControlMain.SelectedIndex = If(page = 7 AndAlso Not G.isAdmin, 8, page)
    End Sub

    ''' <summary>Marks the left button of the page opened and refreshes the page: the tables (and their timer),
    ''' the open order, the open orders list, the day report (of today, with the app-only and history filters off).</summary>
    Private Sub TabControlMain_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControlMain.SelectedIndexChanged
        For Each b In {btnLeft1, btnLeft2, btnLeft3, btnLeft4, btnLeft5, btnLeft6, btnLeft7, btnLeft8}
            b.BackColor = If(CInt(b.Tag) = TabControlMain.SelectedIndex, Color.OrangeRed, Color.DimGray)
        Next
        If Not loadFinish Then Exit Sub
        TimerRefreshTable.Enabled = TabControlMain.SelectedIndex = 0
        Select Case TabControlMain.SelectedIndex
            Case 0 : ClassMesas.Desk_refresh(flpDesk, G.selectCusGroup, G.IsSelectCusGroup2, G.DeskSearch)
            Case 1 : BtnClickII("refreshOrder")
            Case 3 : LoadOrderList()
            Case 5 : If Not G.isReportBusy Then loadReportDayList()
        End Select
    End Sub

    Private Sub TimerRefreshTable_Tick(sender As Object, e As EventArgs) Handles TimerRefreshTable.Tick
        ClassMesas.Desk_refresh(flpDesk, G.selectCusGroup, G.IsSelectCusGroup2, G.DeskSearch)
    End Sub

    ''' <summary>Test print on the receipt printer, as btnPrnBarTest does on the bar printer.</summary>
    Private Sub btnPrnTest_Click(sender As Object, e As EventArgs) Handles btnPrnTest.Click
        G.CFG_Printer = PrinterDirectPrint.Text
        PrnTest(ConfigKey.Printer, PrinterDirectPrint.Text)
    End Sub

    ''' <summary>Test print on the kitchen printer.</summary>
    Private Sub btnPrnCookTest_Click(sender As Object, e As EventArgs) Handles btnPrnCookTest.Click
        G.CFG_PrinterCook = cbPrinterCook.Text
        PrnTest(ConfigKey.PrinterCook, cbPrinterCook.Text)
    End Sub

    ''' <summary>Test print on the second kitchen printer.</summary>
    Private Sub btnPrnCookIITest_Click(sender As Object, e As EventArgs) Handles btnPrnCookIITest.Click
        G.CFG_PrinterCookII = cbPrinterCookII.Text
        PrnTest(ConfigKey.PrinterCookII, cbPrinterCookII.Text)
    End Sub

    ''' <summary>The TicketBAI presential check of the shop's NIF; shows the answer.</summary>
    Private Async Sub btnFace2faceVerification_Click(sender As Object, e As EventArgs) Handles btnFace2faceVerification.Click
        Dim rt = Await service.验证资料TicketBAI(service.GetConfig(ConfigKey.NIF))
        MsgBox($"{rt.ErrorCodigo}: {rt.ErrorDescripcion}")
    End Sub

    ''' <summary>The TicketBAI VAT reports (monthly and daily) of the invoices registered.</summary>
    Private Sub btnTicketBaiReport_Click(sender As Object, e As EventArgs) Handles btnTicketBaiReport.Click
        FormRepostTicketBai.Show()
    End Sub
End Class
