Imports System.Windows.Forms
Imports FreeRes2019.My

''' <summary>The timers that answer the program's dialogs in the tests; those a test leaves waiting are stopped when it
''' ends (AnswersEnd), so that they answer no dialog of a later test.</summary>
Public Module DialogAnswers
    Private ReadOnly timers As New List(Of Timer)

    Public Function AnswerTimer(interval As Integer) As Timer
        AnswerTimer = New Timer With {.Interval = interval}
        timers.Add(AnswerTimer)
    End Function

    Public Sub StopAnswers()
        timers.ForEach(Sub(t) t.Dispose())
        timers.Clear()
    End Sub
End Module

''' <summary>Stops the dialog answers of each test of the class when the test ends, and finalizes what it let go.</summary>
Public NotInheritable Class AnswersEndAttribute
    Inherits Xunit.Sdk.BeforeAfterTestAttribute

    Public Overrides Sub After(methodUnderTest As Reflection.MethodInfo)
        StopAnswers()
        ' The drawing objects the test let go are finalized now, while no window draws: Mono's drawing library
        ' (libgdiplus) is not safe to use from two threads at once.
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub
End Class

''' <summary>The program started on a database with tables in two groups and dishes in two categories.</summary>
Public Class OrderJobsProgram
    Implements IDisposable

    Public ReadOnly Server As New SqlServerStandIn()
    Public ReadOnly Form As FormRes

    Public Sub New()
        Me.New(Nothing)
    End Sub

    ''' <summary>The same program; setup runs on its database before the main form opens.</summary>
    Protected Sub New(setup As Action(Of OrderJobsProgram))
        Me.New(Sub(p)
                   For i = 1 To 16
                       p.Server.Exec("INSERT INTO Customers (CustomerID, CompanyName, CusGroup) VALUES (@p0,@p1,1)", i, $"Mesa {i}")
                   Next
                   p.Server.Exec("INSERT INTO Customers (CustomerID, CompanyName, CusGroup) VALUES ('T1','Terraza 1',2)")
                   p.Server.Exec("UPDATE CusGroupName SET UsePrice2 = 1 WHERE CusGroupID = 2")
                   p.Server.Exec("INSERT INTO Categories (CategoryName, PrintCookTicket, PrintCookTicket2, Visible) VALUES ('Cocina',1,0,1),('Bebidas',0,1,1)")
                   p.Server.Exec("INSERT INTO Products (UserCode, ProductName, UnitPrice, UnitPrice2, CategoryID, Tax) VALUES ('A12','Paella',12.5,14,1,0.1),('B1','Agua',2,2.5,2,0.21)")
                   setup?.Invoke(p)
               End Sub, Nothing)
    End Sub

    ''' <summary>The program started on a new database of its own that data fills (after FormInit, before the main
    ''' form opens); the main form is ready once it shows its pay buttons and ready (if given) holds.</summary>
    Protected Sub New(data As Action(Of OrderJobsProgram), ready As Func(Of FormRes, Boolean))
        Form = StartOn(Server, Sub() data(Me), Function(f) f.flpPay.Controls.OfType(Of Button)().Any(Function(b) b.Text = "《") AndAlso (ready Is Nothing OrElse ready(f)))
    End Sub

    ''' <summary>Starts the program on the server: FormInit (which must end OK), then data, then the main form shown,
    ''' the program's events run until ready holds (seconds at most). Gives the main form.</summary>
    Public Shared Function StartOn(server As SqlServerStandIn, data As Action, ready As Func(Of FormRes, Boolean), Optional seconds As Integer = 30) As FormRes
        MySettings.Default.colordre = "127.0.0.1," & server.Port
        Using init As New FormInit
            Assert.Equal(DialogResult.OK, init.ShowDialog())
        End Using
        data?.Invoke()
        FreshStart()
        Dim form = MyProject.Forms.FormRes
        form.Show()
        WaitFor(Function() ready(form), seconds)
        Return form
    End Function

    ''' <summary>Before a start: closes the forms a failed earlier test left open, and gives the next main form new
    ''' module panels (line editor, pay, invoice, preview) for those a closed main form took with it.</summary>
    Public Shared Sub FreshStart()
        For Each f In Application.OpenForms.OfType(Of Form)().ToList()
            f.Close()
        Next
        If UcOrderDetailsRemark1.IsDisposed Then UcOrderDetailsRemark1 = New UcOrderDetailsRemark
        If UcPay1.IsDisposed Then UcPay1 = New UcPay
        If UcInvoiceInfo1.IsDisposed Then UcInvoiceInfo1 = New UcInvoiceInfo
        If UcLog1.IsDisposed Then UcLog1 = New UcLog
    End Sub

    ''' <summary>Runs the program's events until the condition holds (seconds at most).</summary>
    ''' <summary>Runs act where the decimal separator is a comma (es-ES), then restores the culture.</summary>
    Public Shared Sub InSpanish(act As Action)
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        Try
            act()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    Public Shared Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 30) As Boolean
        Dim until = Date.Now.AddSeconds(seconds)
        Do
            Application.DoEvents()
            If condition() Then Return True
            Threading.Thread.Sleep(20)
        Loop Until Date.Now > until
        Return False
    End Function

    ''' <summary>Reads the next message box (MsgBox) and closes it.</summary>
    Public Shared Sub ReadMessage(got As Action(Of String))
        Answer(Of Form)(Sub(f)
                            got(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                            f.DialogResult = DialogResult.OK
                        End Sub, Function(f) f.GetType().Name = "MessageBoxForm")
    End Sub

    ''' <summary>Answers the next dialog of type T (that matches, if given), once it is shown.</summary>
    Public Shared Sub Answer(Of T As Form)(act As Action(Of T), Optional match As Func(Of T, Boolean) = Nothing)
        Dim timer = AnswerTimer(100)
        AddHandler timer.Tick, Sub()
                                   Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso (match Is Nothing OrElse match(x)))
                                   If f Is Nothing Then Return
                                   timer.Stop()
                                   act(f)
                               End Sub
        timer.Start()
    End Sub

    Private Shared replying As Timer

    ''' <summary>
    ''' Answers the program's next boxes in turn: a message box with the DialogResult given, an input box or the
    ''' file dialog with the text given (typed, then accepted once the file dialog has listed its folder). Boxes
    ''' past these get OK for a minute or until the next Reply.
    ''' </summary>
    Public Shared Sub Reply(ParamArray answers() As Object)
        Dim queue As New Queue(Of Object)(answers)
        Dim typed As Form = Nothing, typedAt As Date
        Dim until = Date.Now.AddMinutes(1)
        replying?.Stop()
        Dim timer = AnswerTimer(200)
        replying = timer
        AddHandler timer.Tick,
            Sub()
                Dim f = Application.OpenForms.OfType(Of Form)().ToList().LastOrDefault(Function(x) x.Visible AndAlso x.Modal)
                If queue.Count = 0 AndAlso typed Is Nothing AndAlso Date.Now > until Then timer.Stop()
                If f Is Nothing Then Return
                If f Is typed AndAlso Date.Now < typedAt.AddSeconds(1.5) Then
                    Return
                ElseIf f Is typed Then
                    CType(f.AcceptButton, Button).PerformClick()
                    typed = Nothing
                ElseIf queue.Count = 0 OrElse TypeOf queue.Peek() Is DialogResult Then
                    f.DialogResult = If(queue.Count = 0, DialogResult.OK, queue.Dequeue())
                Else
                    Dim box = f.Controls.OfType(Of Control)().First(Function(c) TypeOf c Is TextBox OrElse c.GetType() Is GetType(ComboBox) AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)
                    box.Text = queue.Dequeue().ToString()
                    typed = f
                    typedAt = Date.Now
                End If
            End Sub
        timer.Start()
    End Sub

    ''' <summary>Opens a table by a click on its tile.</summary>
    Public Function OpenTable(name As String) As String
        Form.TabControlMain.SelectedIndex = 0
        BtnClickII("CusGroupSelect:All")
        Dim tile = Form.flpDesk.Controls.OfType(Of UcDesk)().First(Function(d) d.DeskName.Text = name)
        BtnClickII(tile.DeskName.Tag.ToString())
        WaitFor(Function() Form.flpOrdersMenu.Controls.OfType(Of UcOrderCtrl)().Any(Function(c) c.Visible))
        Return G.Global_LastOrderID
    End Function

    ''' <summary>Presses + (or -) on a dish tile and waits for the quantity the tile shows to be saved and the total of the
    ''' lines saved to show in 合计.</summary>
    Public Sub Press(code As String, Optional minus As Boolean = False)
        Dim tile = Form.flpOrdersMenu.Controls.OfType(Of UcOrderCtrl)().First(Function(c) c.Name = "OrdersMenu" & code)
        BtnClickII(If(minus, tile.btnMinusmenu, tile.btnAddmenu).Tag.ToString())
        Assert.True(WaitFor(Function() CDec(Server.Scalar("SELECT ISNULL(SUM(Quantity), 0) FROM [Order Details] WHERE OrderID=@p0 AND UserCode=@p1", G.Global_LastOrderID, code)) = CDec(tile.Quantity.Text) AndAlso
            Form.LabelTotal.Text = FormatNumber(Server.Scalar("SELECT ISNULL(SUM(Quantity * UnitPrice), 0) FROM [Order Details] WHERE OrderID=@p0", G.Global_LastOrderID), 2)))
    End Sub

    ''' <summary>What the order page lists: name|quantity|remark of each line shown.</summary>
    Public Function Lines() As String()
        Return Form.page2_L_panel_flpOrderDetalis.Controls.OfType(Of UcOrderDetails)().Where(Function(c) c.Visible).Select(Function(c) $"{c.ProductNameTb.Text}|{c.Quantity.Text}|{c.Remark.Text}").ToArray()
    End Function

    ''' <summary>The tiles shown in a panel: table names, or control names of the dish tiles.</summary>
    Public Function Tiles(panel As Control) As String()
        Return panel.Controls.OfType(Of Control)().Where(Function(c) c.Visible).Select(Function(c) If(TypeOf c Is UcDesk, CType(c, UcDesk).DeskName.Text, c.Name)).ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Close()
        Server.Dispose()
    End Sub
End Class

<Collection("Program state"), AnswersEnd>
Public Class OrderJobsTests
    Implements IClassFixture(Of OrderJobsProgram)

    Private ReadOnly p As OrderJobsProgram

    Public Sub New(program As OrderJobsProgram)
        p = program
    End Sub

    ''' <summary>The order page opens with the toolbar its settings give (发票2, 标签, 分组统计 off in a new database).</summary>
    <Fact>
    Public Sub AFreeTableGetsTheNextOrderABusyOneResumesItAndACancelledOneIsFree()
        Dim last = p.Server.Row("SELECT max(OrderID) FROM Orders")
        Dim id = p.OpenTable("Mesa 1")
        Assert.Equal(If(last = "", CInt(Format(Now.Date, "yyMMdd")) * 100 + 1, CInt(last) + 1).ToString(), id)
        Assert.Equal("1|服务中", p.Server.Row("SELECT CustomerID, Status FROM Orders WHERE OrderID=@p0", id))
        Assert.Equal({1, "Mesa 1"}, {p.Form.TabControlMain.SelectedIndex, p.Form.LabelDeskNo.Text})
        Assert.Equal({False, False, False}, {p.Form.btnInvoice2.Visible, p.Form.btnTscLabel.Visible, p.Form.btnCalcReport.Visible})
        Assert.Equal(id, p.OpenTable("Mesa 1"))
        Assert.Equal(id, p.Server.Row("SELECT OrderID FROM Orders WHERE CustomerID='1'"))
        p.Server.Exec("UPDATE Orders SET Status = '已取消' WHERE OrderID=@p0", id)
        Dim again = p.OpenTable("Mesa 1")
        Assert.Equal("", p.Form.flpDesk.Controls.OfType(Of UcDesk)().First(Function(d) d.DeskName.Text = "Mesa 1").DeskStatus.Text)
        Assert.Equal("1|服务中", p.Server.Row("SELECT CustomerID, Status FROM Orders WHERE OrderID=@p0 AND OrderID > @p1", again, id))
    End Sub

    <Fact>
    Public Sub TheTablesByGroupBySearchAndRefreshedByTheTimer()
        p.Form.TabControlMain.SelectedIndex = 0
        BtnClickII("CusGroupSelect:2")
        Assert.Equal({"Terraza 1"}, p.Tiles(p.Form.flpDesk))
        BtnClickII("CusGroupSelect:All")
        Assert.Equal(17, p.Tiles(p.Form.flpDesk).Length)
        BtnClickII("DeskSerch:Terraza")
        Assert.Equal({"Terraza 1"}, p.Tiles(p.Form.flpDesk))
        BtnClickII("DeskSerch:")
        p.Server.Exec("INSERT INTO Orders (OrderID, CustomerID, Status, SubTotal) VALUES (700, '16', '服务中', 12.5)")
        Dim busy = p.Form.flpDesk.Controls.OfType(Of UcDesk)().First(Function(d) d.DeskName.Text = "Mesa 16")
        Assert.True(OrderJobsProgram.WaitFor(Function() busy.DeskStatus.Text = "服务中" AndAlso busy.DeskTotal.Text = "12.50 €"))
    End Sub

    <Fact>
    Public Sub TheMenuByCategoryAndBySearch()
        p.OpenTable("Mesa 2")
        BtnClickII("flpCategory:1")
        Assert.Equal({"OrdersMenuA12"}, p.Tiles(p.Form.flpOrdersMenu))
        BtnClickII("flpCategory:2")
        Assert.Equal({"OrdersMenuB1"}, p.Tiles(p.Form.flpOrdersMenu))
        BtnClickII("flpOrdersMenuSerch:pae")
        Assert.Equal({"OrdersMenuA12"}, p.Tiles(p.Form.flpOrdersMenu))
        BtnClickII("flpCategory:")
        Assert.Equal({"OrdersMenuA12", "OrdersMenuB1"}, p.Tiles(p.Form.flpOrdersMenu))
    End Sub

    ''' <summary>A dish is one line of the order, with its product's tax; the lines and 合计 show as saved, with no 刷新.
    ''' A dish back at 0 that has nothing left to print leaves the order.</summary>
    <Fact>
    Public Sub DishesAddedAndRemovedAreOneLineEachWithRoutingTaxAndTheTotal()
        Dim id = p.OpenTable("Mesa 3")
        p.Press("A12")
        p.Press("A12")
        p.Press("B1")
        p.Press("A12")
        p.Press("A12", minus:=True)
        Assert.Equal("A12|2.00|12.5000|10|Cook|2.00;B1|1.00|2.0000|21|Bar|1.00", p.Server.Row("SELECT UserCode, Quantity, UnitPrice, CAST(ROUND(Tax * 100, 0) AS int), Action, PrnQty FROM [Order Details] WHERE OrderID=@p0 ORDER BY UserCode", id))
        Assert.Equal("27.0000", p.Server.Row("SELECT SubTotal FROM Orders WHERE OrderID=@p0", id))
        Assert.Equal({"27.00", "2"}, {p.Form.LabelTotal.Text, p.Form.flpCategory.Controls.OfType(Of UcCategories)().First(Function(c) c.Name = "flpCategory1").Quantity.Text})
        Assert.Equal({"Agua|1|Bar x 1", "Paella|2|Cook x 2"}, p.Lines())
        p.Press("B1", minus:=True)
        Assert.Equal("A12", p.Server.Row("SELECT UserCode FROM [Order Details] WHERE OrderID=@p0", id))
        id = p.OpenTable("Terraza 1")
        p.Press("A12")
        Assert.Equal("14.0000", p.Server.Row("SELECT UnitPrice FROM [Order Details] WHERE OrderID=@p0", id))
    End Sub

    <Fact>
    Public Sub QuantityTimesCodeOnTheNumericPad()
        Dim id = p.OpenTable("Mesa 4")
        p.Form.page2_L_panel_NumPad.TextBoxInput.Text = "3*A12"
        Assert.Equal("xPaella(12.50)", p.Form.page2_L_panel_NumPad.Info.Text)
        p.Form.page2_L_panel_NumPad.EnterKey()
        Assert.True(OrderJobsProgram.WaitFor(Function() p.Server.Row("SELECT UserCode, Quantity FROM [Order Details] WHERE OrderID=@p0", id) = "A12|3.00"))
    End Sub

    ''' <summary>The price is edited in the box a click on it opens, within the panel's width; a quantity changed here
    ''' stays on the line with its remark.</summary>
    <Fact>
    Public Sub EditingALineSavesRemarkRoutingPriceAndQuantity()
        Dim id = p.OpenTable("Mesa 5")
        p.Press("A12")
        Dim line = p.Form.page2_L_panel_flpOrderDetalis.Controls.OfType(Of UcOrderDetails)().First(Function(c) c.Visible)
        BtnClickII(line.Tag.ToString())
        Dim editor = UcOrderDetailsRemark1
        Assert.Equal({"True", "Paella", "1"}, {editor.Visible.ToString(), editor.ProductNameLb.Text, editor.Quantity.Text})
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(editor.UnitPrice, {EventArgs.Empty})
        Assert.True(editor.UnitPriceChg.Visible AndAlso editor.UnitPriceChg.Right <= editor.ClientSize.Width, $"{editor.UnitPriceChg.Bounds} in {editor.ClientSize}")
        editor.Remark.Text = "sin sal"
        editor.Action.SelectedIndex = 2
        editor.UnitPriceChg.Value = 11
        editor.ButtonAddMenu.PerformClick()
        editor.btnOK.PerformClick()
        Assert.True(OrderJobsProgram.WaitFor(Function() p.Lines().SequenceEqual({"Paella|2|sin salcook x 2"})), String.Join(";", p.Lines()))
        Assert.Equal("sin sal|cook|11.0000|2.00", p.Server.Row("SELECT Remark, Action, UnitPrice, Quantity FROM [Order Details] WHERE OrderID=@p0", id))
        Assert.Equal("22.00", p.Form.LabelTotal.Text)
    End Sub

    <Fact>
    Public Sub ThePreviewOfKitchenAndBar()
        p.OpenTable("Mesa 6")
        p.Press("A12")
        p.Press("B1")
        BtnClickII("preTicket:Cook")
        Assert.Equal({"Paella|1|Cook x 1"}, p.Lines())
        BtnClickII("preTicket:Bar")
        Assert.Equal({"Agua|1|Bar x 1"}, p.Lines())
        BtnClickII("preTicket:")
        Assert.Equal({"Agua|1|Bar x 1", "Paella|1|Cook x 1"}, p.Lines())
    End Sub

    ''' <summary>Each order shows its own discount and diners when its page opens.</summary>
    <Fact>
    Public Sub OrderDiscountInPercentAndInAmount()
        Dim id = p.OpenTable("Mesa 7")
        p.Press("A12")
        p.Press("A12")
        BtnClickII("OrderDiscount")
        p.Form.NumericUpDownDiscountPercent.Value = 10
        BtnClickII("OrderDiscountPercentOK")
        Assert.Equal({"22.50", "2.5|22.5000"}, {p.Form.LabelTotal.Text, p.Server.Row("SELECT Discount, SubTotal FROM Orders WHERE OrderID=@p0", id)})
        BtnClickII("OrderDiscount")
        p.Form.NumericUpDownDiscount.Value = 5
        BtnClickII("OrderDiscountOK")
        Assert.Equal({"20.00", "5|20.0000"}, {p.Form.LabelTotal.Text, p.Server.Row("SELECT Discount, SubTotal FROM Orders WHERE OrderID=@p0", id)})
        p.Server.Exec("UPDATE Orders SET Body = 3 WHERE OrderID=@p0", id)
        p.OpenTable("Mesa 2")
        BtnClickII("OrderDiscount")
        Assert.Equal({"0", "0", "0"}, {p.Form.LabelDiscountReal.Text, p.Form.LabelPers.Text, p.Form.NumericUpDownDiscount.Value.ToString()})
        p.OpenTable("Mesa 7")
        Assert.Equal({"5", "3"}, {p.Form.LabelDiscountReal.Text, p.Form.LabelPers.Text})
        ' An amount with cents where the decimal separator is a comma.
        OrderJobsProgram.InSpanish(Sub()
                                       BtnClickII("OrderDiscount")
                                       p.Form.NumericUpDownDiscount.Value = 2.5D
                                       BtnClickII("OrderDiscountOK")
                                   End Sub)
        Assert.Equal("2.5|22.5000", p.Server.Row("SELECT Discount, SubTotal FROM Orders WHERE OrderID=@p0", id))
    End Sub

    <Fact>
    Public Sub RefreshShowsTheOrderAsStored()
        Dim id = p.OpenTable("Mesa 8")
        p.Server.Exec("INSERT INTO [Order Details] (OrderID, ProductID, UserCode, ProductName, Quantity, UnitPrice, Discount, PrnQty, Action) SELECT @p0, ProductID, 'B1', 'Agua', 2, 2, 0, 0, '' FROM Products WHERE UserCode = 'B1'", id)
        BtnClickII("refreshOrder")
        Assert.Equal({id & "-", "4.00"}, {p.Form.LabelOrderID.Text, p.Form.LabelTotal.Text})
        Assert.Equal({"Agua|2|"}, p.Lines())
        Assert.Equal("2", p.Form.flpOrdersMenu.Controls.OfType(Of UcOrderCtrl)().First(Function(c) c.Name = "OrdersMenuB1").Quantity.Text)
    End Sub

    <Fact>
    Public Sub NumberOfDiners()
        Dim id = p.OpenTable("Mesa 9")
        BtnClickII("Pers")
        p.Form.NumericUpDownPers.Value = 4
        BtnClickII("PersOK")
        Assert.Equal({"4", "4"}, {p.Form.LabelPers.Text, p.Server.Row("SELECT Body FROM Orders WHERE OrderID=@p0", id)})
    End Sub

    <Fact>
    Public Sub MovingTheOrderRefusesABusyTable()
        p.Server.Exec("INSERT INTO Orders (OrderID, CustomerID, Status) VALUES (701, '11', '服务中')")
        Dim id = p.OpenTable("Mesa 10")
        Dim refusal = ""
        OrderJobsProgram.Answer(Of DialogChangeDesk)(
            Sub(d)
                OrderJobsProgram.Answer(Of Dialog1)(
                    Sub(msg)
                        refusal = msg.LabelInfo.Text
                        msg.btnOK.PerformClick()
                        d.TextBoxDeskNew.Text = "Mesa 12"
                        d.btnOK.PerformClick()
                    End Sub)
                d.TextBoxDeskNew.Text = "Mesa 11"
                d.btnOK.PerformClick()
            End Sub)
        BtnClickII("ChangeDesk")
        Assert.StartsWith("餐桌已经在服务中", refusal)
        Assert.Equal({"Mesa 12", "12"}, {p.Form.LabelDeskNo.Text, p.Server.Row("SELECT CustomerID FROM Orders WHERE OrderID=@p0", id)})
    End Sub

    <Fact>
    Public Sub EmptyingTheOrder()
        Dim id = p.OpenTable("Mesa 13")
        p.Press("A12")
        OrderJobsProgram.Answer(Of Dialog1)(Sub(d) d.btnOK.PerformClick())
        BtnClickII("CleanOrder")
        Assert.Equal("", p.Server.Row("SELECT * FROM [Order Details] WHERE OrderID=@p0", id))
        Assert.Equal("0.00", p.Form.LabelTotal.Text)
        Assert.Empty(p.Lines())
    End Sub

    <Fact>
    Public Sub CancellingTheTableDropsItsOrder()
        Dim id = p.OpenTable("Mesa 14")
        p.Press("A12")
        OrderJobsProgram.Answer(Of Dialog1)(Sub(d) d.btnOK.PerformClick())
        BtnClickII("CancelDesk")
        Assert.Equal(0, p.Form.TabControlMain.SelectedIndex)
        Assert.Equal("", p.Server.Row("SELECT OrderID FROM Orders WHERE OrderID=@p0 UNION SELECT OrderID FROM [Order Details] WHERE OrderID=@p0", id))
    End Sub

    <Fact>
    Public Sub BackToTheTablesDropsAnEmptyOrderAndKeepsTheTotal()
        Dim empty = p.OpenTable("Mesa 15")
        p.Form.flpPay.Controls.OfType(Of Button)().First(Function(b) b.Text = "《").PerformClick()
        Assert.Equal({"0", ""}, {p.Form.TabControlMain.SelectedIndex.ToString(), p.Server.Row("SELECT OrderID FROM Orders WHERE OrderID=@p0", empty)})
        Dim id = p.OpenTable("Mesa 15")
        p.Press("B1")
        p.Server.Exec("UPDATE Orders SET SubTotal = NULL WHERE OrderID=@p0", id)
        BtnClickII("Back2Desk")
        Assert.Equal("2.0000", p.Server.Row("SELECT SubTotal FROM Orders WHERE OrderID=@p0", id))
    End Sub

    <Fact>
    Public Sub TheToolbarWidthToggles()
        p.OpenTable("Mesa 2")
        Dim column = p.Form.page2_TplOrders.ColumnStyles(2)
        BtnClickII("HideToolsBar")
        Assert.Equal({G.ToolsbarWidth / 3 + 10, 1}, {column.Width, If(p.Form.btnToolShow.Visible, 1, 0)})
        BtnClickII("HideToolsBar")
        Assert.Equal(CSng(G.ToolsbarWidth), column.Width)
    End Sub

    ''' <summary>The order total: lines less their percent discount (none when it is empty), less the order's discount amount.</summary>
    <Fact>
    Public Sub OrderTotalTakesLineAndOrderDiscounts()
        ' An order number that the other tests of this database have not taken.
        Dim id = CInt(p.Server.Scalar("SELECT ISNULL(MAX(OrderID), 0) + 1 FROM Orders"))
        p.Server.Exec("INSERT INTO Orders (OrderID, CustomerID, Status, Discount) VALUES (@p0, '99', '服务中', 1)", id)
        p.Server.Exec("INSERT INTO [Order Details] (OrderID, UserCode, ProductName, Quantity, UnitPrice, Discount) VALUES (@p0, 'A12', 'Paella', 2, 12.5, 10), (@p0, 'B1', 'Agua', 1, 2, 0), (@p0, 'B1', 'Agua', 1, 2, NULL)", id)
        Assert.Equal(25.5D, New DORVOLIO.Restaurant.Rservice().OrderTotal(id, True))
        Assert.Equal("25.5000", p.Server.Row("SELECT SubTotal FROM Orders WHERE OrderID=@p0", id))
    End Sub
End Class
