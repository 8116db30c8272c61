Imports DORVOLIO.EnumsRes
Imports DORVOLIO.Restaurant

Partial Public Class FormRes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves a quantity change made on the order screen (AddToOrders, UcOrderDetailsRemark). The difference
    ''' Quantity - QuantityOrg goes into [Order Details] as one more line of the product (lines of a product
    ''' are summed), still to be printed (PrnQty) for the kitchen or bar its category prints to; the order
    ''' total is then recomputed. Runs on its own thread.
    ''' </summary>
    Public Shared Sub ThreadProcess(o As Object)
        Dim q = CType(o, Rservice.AddOrderQty)
        Dim diff As Integer = q.Quantity - q.QuantityOrg
        If diff = 0 Then Exit Sub
        Dim price As Decimal? = If(q.UnitPrice, ClassOrders.OrdersMenuCache?.FirstOrDefault(Function(m) m.UserCode = q.UserCode)?.UnitPrice)
        Dim sql = "INSERT INTO [Order Details] (OrderID, ProductID, UserCode, ProductName, Quantity, UnitPrice, Discount, PrnQty, Action) " &
            "SELECT TOP 1 @OrderID, p.ProductID, p.UserCode, p.ProductName, @Qty, ISNULL(@Price, p.UnitPrice), 0, @Qty, " &
            "CASE WHEN c.PrintCookTicket = 1 THEN 'Cook' WHEN c.PrintCookTicketII = 1 THEN 'Cook2' WHEN c.PrintCookTicket2 = 1 THEN 'Bar' ELSE '' END " &
            "FROM Products p LEFT OUTER JOIN Categories c ON p.CategoryID = c.CategoryID WHERE p.UserCode = @UserCode"
        Try
            Using cn As New SqlClient.SqlConnection(G.ConnectionString), cmd As New SqlClient.SqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("@OrderID", q.OrderID)
                cmd.Parameters.AddWithValue("@Qty", diff)
                cmd.Parameters.AddWithValue("@Price", If(price, CObj(DBNull.Value)))
                cmd.Parameters.AddWithValue("@UserCode", If(q.UserCode, ""))
                cn.Open()
                cmd.ExecuteNonQuery()
            End Using
            Call New Rservice().OrderTotal(q.OrderID, True)
        Catch ex As Exception
            log("ThreadProcess: " & ex.Message, q.UserCode)
        End Try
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
    ''' the pay-mode buttons after the designer's ones in flpPay (as chg_lang rebuilds them) and the day report.</summary>
    Private Sub initMain()
        Me.Invoke(Sub()
                      flpPayCtrlConut = flpPay.Controls.Count
                      Dim sqlPre As String = If(String.IsNullOrEmpty(S.Language), "", $"case when btnname_{S.Language} is null then btnname else btnname_{S.Language} end as ")
                      ClassOrders.initPaymode(flpPay, $"SELECT link,{sqlPre}btnname ,ID,successCode,unsuccessCode,enable,sorting  FROM  paymode", btnPrn.Size, G.colorBtnBagth, G.colorBtn, "test", btnPrn.Margin)
                      ClassOrders.initPaymode(flpPay, "SELECT 'Back2Desk','《'", btnPrn.Size, G.colorBtn, "#000000", "Back2Desk", btnPrn.Margin)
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
        ClassMesas.CustomerEditor_Init(flpClients)
        ClassCustomerGroup.CustomerGroupNameEditor_load(flpCusGroup)
        log("初始化线程5完成-flpClients", (Now - starttime).TotalMilliseconds.ToString())
    End Sub

    Private Sub init6Config()
        ClassConfig.initConfig(flpConfig)
        log("初始化线程6完成-flpConfig", (Now - starttime).TotalMilliseconds.ToString())
    End Sub
End Class
