Imports System.Windows.Forms
Imports DORVOLIO.EnumsRes
Imports DORVOLIO.Restaurant
Imports FreeRes2019.My

''' <summary>
''' The print jobs from the program's start, with the printer settings of
''' configWeb pointed at the ESC/POS printer stand-in; each test reads what the stand-in received.
''' </summary>
<Collection("Program state"), AnswersEnd>
Public Class PrintingJobsTests

    ''' <summary>Starts the program on a new database with printing on and every printer of configWeb at the
    ''' stand-in, and opens order 1001 of table "Mesa 1": 2 x Arroz 3.50 and 1 x Pollo 5.00 for the kitchen.</summary>
    Friend Shared Sub StartWithOrder(server As SqlServerStandIn, printer As PrinterStandIn, Optional withLines As Boolean = True)
        ' StartOn runs this setup on a new database, then takes the program as started once flpPay
        ' holds a button captioned "《", with 60 passed as the limit.
        OrderJobsProgram.StartOn(server,
            Sub()
                Dim service As New Rservice
                For Each key In {ConfigKey.Printer, ConfigKey.PrinterCook, ConfigKey.PrinterCookII, ConfigKey.PrinterBar, ConfigKey.PrinterInvoice}
                    service.SetConfig(key, printer.Setting)
                Next
                service.SetConfig(ConfigKey.PrintEnable, "1")
                ' The cached printer setting is cleared after configWeb is written, the same step
                ' the report and test-print tests repeat after changing the settings.
                G.CFG_Printer = Nothing
                server.Exec("INSERT INTO Customers (CustomerID, CompanyName) VALUES ('1', 'Mesa 1')")
                ' One order, 1001, for "Mesa 1" with status '服务中' and dated today; the single date
                ' string fills @p0 in both date columns.
                server.Exec("INSERT INTO Orders (OrderID, CustomerID, ShipCity, Status, TaxInclude, OrderDate, RequiredDate) VALUES (1001, '1', 'Mesa 1', '服务中', 1, @p0, @p0)", Date.Today.ToString("yyyy-MM-dd"))
                ' The Products rows refer to these categories as 1 and 2, so Arroz falls under
                ' PrintCookTicket 0 and Pollo under PrintCookTicket 1.
                server.Exec("INSERT INTO Categories (CategoryName, PrintCookTicket, Visible) VALUES ('Platos', 0, 1), ('Cocina', 1, 1)")
                server.Exec("INSERT INTO Products (UserCode, ProductName, UnitPrice, CategoryID) VALUES ('A1', 'Arroz', 3.5, 1), ('P1', 'Pollo', 5, 2)")
                If withLines Then
                    ' Arroz has Action '' and a PrnQty equal to its quantity, while Pollo has
                    ' Action 'Cook' and PrnQty 1. The order comes to 2 x 3.50 + 1 x 5.00 = 12.00,
                    ' the cash amount the drawer test expects.
                    server.Exec("INSERT INTO [Order Details] (OrderID, ProductID, UserCode, ProductName, Quantity, UnitPrice, Discount, Action, PrnQty) VALUES (1001, 1, 'A1', 'Arroz', 2, 3.5, 0, '', 2)")
                    server.Exec("INSERT INTO [Order Details] (OrderID, ProductID, UserCode, ProductName, Quantity, UnitPrice, Discount, Action, PrnQty) VALUES (1001, 2, 'P1', 'Pollo', 1, 5, 0, 'Cook', 1)")
                End If
            End Sub, Function(f) f.flpPay.Controls.OfType(Of Button)().Any(Function(b) b.Text = "《"), 60)
        ' Sets 1001 as the program's last order, the order the later print clicks act on.
        G.Global_LastOrderID = "1001"
    End Sub

    ''' <summary>The kitchen gets what a line still has to send (one Pollo of the two the line holds).</summary>
    <Fact>
    Public Sub PrintSendsTheKitchenLinesThenTheBill()
        Using server As New SqlServerStandIn(), printer As New PrinterStandIn()
            StartWithOrder(server, printer)
            ' Pollo's quantity rises to 2 while its PrnQty stays 1, which leaves one Pollo still
            ' to send. The total becomes 2 x 3.50 + 2 x 5.00 = 17.00, the HisTotal and bill amount
            ' checked below.
            server.Exec("UPDATE [Order Details] SET Quantity = 2 WHERE UserCode = 'P1'")
            ' The first click must give the kitchen job and the second the bill; waiting for each
            ' job in turn keeps the two apart.
            BtnClickII("printTicket:auto")
            Dim kitchen = printer.WaitJobs(1)
            BtnClickII("printTicket:auto")
            Dim jobs = printer.WaitJobs(2)
            Dim until = Date.Now.AddSeconds(20)
            ' HisTotal is polled for up to 20 s while messages are pumped; an empty value means
            ' the bill has not been recorded yet.
            Do Until Convert.ToString(server.Scalar("SELECT HisTotal FROM Orders WHERE OrderID = 1001")) <> "" OrElse Date.Now > until
                Application.DoEvents()
            Loop
            MyProject.Forms.FormRes.Close()
            Assert.Equal(17D, Convert.ToDecimal(server.Scalar("SELECT HisTotal FROM Orders WHERE OrderID = 1001")))
            Assert.Contains("1 Pollo", kitchen.Single())
            Assert.DoesNotContain("Arroz", kitchen.Single())
            Assert.Contains("2   Arroz", jobs(1))
            Assert.Contains("2   Pollo", jobs(1))
            Assert.Contains("17.00", jobs(1))
            ' Once the kitchen job is out, Pollo has nothing left to send.
            Assert.Equal(0D, Convert.ToDecimal(server.Scalar("SELECT PrnQty FROM [Order Details] WHERE UserCode = 'P1'")))
        End Using
    End Sub

    ''' <summary>
    ''' btnTscLabel on order 1001, which has two lines, must write exactly two label lines to
    ''' tsc_labels.txt, the first naming Arroz.
    ''' </summary>
    <Fact>
    Public Sub TheLabelButtonPrintsALabelALine()
        Using server As New SqlServerStandIn(), printer As New PrinterStandIn()
            Dim folder = IO.Path.Combine(printer.Folder, "tsc")
            IO.Directory.CreateDirectory(folder)
            Environment.SetEnvironmentVariable("TSCLIB_OUT", folder)
            StartWithOrder(server, printer)
            BtnClickII("btnTscLabel")
            Dim file = IO.Path.Combine(folder, "tsc_labels.txt")
            Dim until = Date.Now.AddSeconds(20)
            ' AndAlso binds tighter than OrElse. The loop ends when the file exists with two or
            ' more lines, or after 20 s, and the assertion then demands exactly 2.
            Do Until IO.File.Exists(file) AndAlso IO.File.ReadAllLines(file).Length >= 2 OrElse Date.Now > until
                Application.DoEvents()
            Loop
            MyProject.Forms.FormRes.Close()
            Dim labels = IO.File.ReadAllLines(file)
            Assert.Equal(2, labels.Length)
            Assert.Contains("Arroz", labels(0))
        End Using
    End Sub

    ''' <summary>钱箱 right after the start, then the cash payment, each pulse the drawer of the receipt printer.</summary>
    <Fact>
    Public Sub TheDrawerPulseGoesToTheReceiptPrinter()
        Using server As New SqlServerStandIn(), printer As New PrinterStandIn()
            StartWithOrder(server, printer)
            ' With Action and PrnQty cleared no line has kitchen work, so the first job received
            ' can only be the drawer pulse.
            server.Exec("UPDATE [Order Details] SET Action = '', PrnQty = 0")
            Dim form = MyProject.Forms.FormRes
            form.TabControlMain.SelectedIndex = 1
            form.btnCajon.PerformClick()
            ' This is the ESC/POS ESC p command with the bytes the program sends; StartsWith
            ' allows further bytes in the same job.
            Dim pulse = ChrW(27) & "p" & ChrW(0) & ChrW(25)
            Assert.StartsWith(pulse, printer.WaitJobs(1).Single())
            ' The cash button is found by its Tag, and the pay panel must then show 12.00, which
            ' is 2 x 3.50 + 5.00.
            form.flpPay.Controls.OfType(Of Button)().First(Function(b) b.Tag.ToString() = "flpPay:Cash").PerformClick()
            Assert.True(OrderJobsProgram.WaitFor(Function() UcPay1.Visible AndAlso UcPay1.TextBoxCash.Text = "12.00"))
            UcPay1.ButtonPayOk.PerformClick()
            ' Skip(1) passes over the pulse from btnCajon, so only a later job, started by the
            ' payment, counts.
            Assert.True(OrderJobsProgram.WaitFor(Function() printer.Jobs().Skip(1).Any(Function(j) j.StartsWith(pulse))))
            form.Close()
        End Using
    End Sub

    ''' <summary>
    ''' With 1001 paid at 60 under Factura 7, the day report shows VAT, base and total. A second
    ''' print at 32 columns must still show the total.
    ''' </summary>
    <Fact>
    Public Sub TheDayReportListsTheClosedOrdersAndTheirTotal()
        Using server As New SqlServerStandIn(), printer As New PrinterStandIn()
            StartWithOrder(server, printer)
            ' The 60 includes 10 % VAT: base is 60 / 1.10 = 54.545..., shown as 54.55, and VAT is
            ' 60 - 54.55 = 5.45.
            server.Exec("UPDATE Orders SET Status = '已结账', SubTotal = 60, FacturaID = 7 WHERE OrderID = 1001")
            MyProject.Forms.FormRes.TabControlMain.SelectedIndex = 5
            MyProject.Forms.FormRes.btnReportPrint.PerformClick()
            Dim report = printer.WaitJobs(1).Single()
            ' Again on a printer of 32 columns, too narrow for the invoice column.
            For Each key In {ConfigKey.Printer, ConfigKey.PrinterCook, ConfigKey.PrinterCookII, ConfigKey.PrinterBar, ConfigKey.PrinterInvoice}
                ' Only the column count in each setting changes from 42 to 32; the cache is
                ' cleared below, as in the setup.
                Call New Rservice().SetConfig(key, printer.Setting.Replace(":42", ":32"))
            Next
            G.CFG_Printer = Nothing
            MyProject.Forms.FormRes.btnReportPrint.PerformClick()
            ' This is the second job, or Nothing if only one arrived within the wait;
            ' Assert.Matches then fails on it.
            Dim narrow = printer.WaitJobs(2).Skip(1).FirstOrDefault()
            MyProject.Forms.FormRes.Close()
            Assert.Matches("Iva\(10%\) +5\.45", report)
            Assert.Matches("Base +54\.55", report)
            Assert.Matches("TOTAL +60\.00", report)
            Assert.Matches("TOTAL +60\.00", narrow)
        End Using
    End Sub

    ''' <summary>The paid order is reprinted from the day report, then again from the history after the day
    ''' closing, with the captions of the settings rows a new database has.</summary>
    <Fact>
    Public Sub TheTicketChosenInTheReportIsPrintedAgain()
        Using server As New SqlServerStandIn(), printer As New PrinterStandIn()
            StartWithOrder(server, printer)
            ' SubTotal 12 matches the order lines, and Factura 7 is the number the history print
            ' must carry.
            server.Exec("UPDATE Orders SET Status = '已结账', SubTotal = 12, FacturaID = 7 WHERE OrderID = 1001")
            Dim form = MyProject.Forms.FormRes
            form.TabControlMain.SelectedIndex = 5
            ' Clicking the single report row's tag chooses that order for reprint, as
            ' ReportJobsTests shows for order 102 through Global_RePrintOrderID.
            BtnClickII(form.flpReportDay.Controls.OfType(Of UcReportDay)().Single().ProductNameLb.Tag.ToString())
            form.btnRePrint.PerformClick()
            Dim ticket = printer.WaitJobs(1).Single()
            ' The day is closed with the button CloseDay uses, then two toggles switch the history
            ' to its list by order, where the row is chosen and reprinted again.
            form.btnSaveToHistory.PerformClick()
            form.btnHistoryByDay.PerformClick()
            form.btnReportMouth.PerformClick()
            BtnClickII(form.flpReportDay.Controls.OfType(Of UcReportDay)().Single().ProductNameLb.Tag.ToString())
            form.btnRePrint.PerformClick()
            Dim history = printer.WaitJobs(2)(1)
            form.Close()
            Assert.Contains("2   Arroz", ticket)
            Assert.Contains("12.00", ticket)
            Assert.Contains($"Fecha: {Date.Today:dd/MM/yyyy}", history)
            Assert.Contains("Factura : 7", history)
            Assert.Matches("Can Descripcion +Pre +Suma", history)
            Assert.Contains("2   Arroz", history)
            Assert.Contains("TOTAL     12.00", history)
        End Using
    End Sub

    ''' <summary>The printers chosen in the combos (filled with those of configWeb) print the test text and are
    ''' saved; the kitchen printer saved is the one the next kitchen ticket reaches.</summary>
    <Fact>
    Public Sub ATestPrintPrintsTheTestTextAndSavesThePrinter()
        Using server As New SqlServerStandIn(), printer As New PrinterStandIn()
            StartWithOrder(server, printer)
            ' The kitchen setting is blanked first, so the value checked at the end can only come
            ' from the combo and its test button.
            server.Exec("UPDATE configWeb SET kevalue = '' WHERE keyname = 'PrinterCook'")
            Dim form = MyProject.Forms.FormRes
            form.TabControlMain.SelectedIndex = 7
            form.cbPrinterCook.SelectedItem = printer.Setting
            form.btnPrnCookTest.PerformClick()
            form.cbPrnA0.SelectedItem = printer.Setting
            form.btnPrnA0.PerformClick()
            ' Both cached settings are dropped so the kitchen ticket goes to the PrinterCook just
            ' saved.
            G.CFG_Printer = Nothing
            G.CFG_PrinterCook = Nothing
            BtnClickII("printTicket:auto")
            ' Jobs 0 and 1 are the two test prints in click order, and job 2 is the kitchen ticket
            ' for Pollo.
            Dim jobs = printer.WaitJobs(3)
            form.Close()
            Assert.Contains("Print test", jobs(0))
            Assert.Contains("Print test", jobs(1))
            Assert.Contains("Pollo", jobs(2))
            Assert.Equal(printer.Setting, server.Scalar("SELECT kevalue FROM configWeb WHERE keyname = 'PrinterCook'"))
            Assert.Equal(printer.Setting, server.Scalar("SELECT kevalue FROM configWeb WHERE keyname = 'PrinterA0'"))
        End Using
    End Sub

    ''' <summary>
    ''' A 'Reprint=1001' task is printed by the print server of tab 6 and marked done in
    ''' TaskList.Code. The delete button then removes it once Yes is answered.
    ''' </summary>
    <Fact>
    Public Sub TheQueueIsPrintedAndMarkedDoneAndCleared()
        Using server As New SqlServerStandIn(), printer As New PrinterStandIn()
            StartWithOrder(server, printer)
            server.Exec("INSERT INTO TaskList (Task) VALUES ('Reprint=1001')")
            Dim form = MyProject.Forms.FormRes
            form.TabControlMain.SelectedIndex = 6
            ' The menu item is clicked twice: once here to handle the queue, and again after the
            ' task is marked done.
            form.打印服务器ToolStripMenuItem.PerformClick()
            Dim ticket = printer.WaitJobs(1).Single()
            Dim done = OrderJobsProgram.WaitFor(Function() Convert.ToString(server.Scalar("SELECT Code FROM TaskList")) = "done")
            form.打印服务器ToolStripMenuItem.PerformClick()
            ' The answer is set up before the delete click because the "询问" form opens during that
            ' click; Yes lets the deletion go ahead.
            OrderJobsProgram.Answer(Of Form)(Sub(box) box.DialogResult = DialogResult.Yes, Function(f) f.Text = "询问")
            form.btnDelTaskList.PerformClick()
            form.Close()
            Assert.Contains("2   Arroz", ticket)
            Assert.True(done)
            Assert.Equal(0, server.Scalar("SELECT COUNT(*) FROM TaskList"))
        End Using
    End Sub

    ''' <summary>A kitchen line opened in the line editor and confirmed keeps its routing: it still reaches the
    ''' kitchen printer.</summary>
    <Fact>
    Public Sub AKitchenLineConfirmedInTheEditorStillGoesToTheKitchen()
        Using server As New SqlServerStandIn(), printer As New PrinterStandIn()
            StartWithOrder(server, printer)
            Dim form = MyProject.Forms.FormRes
            form.TabControlMain.SelectedIndex = 1
            ' Only a visible line showing Pollo is used; BtnClickII with its Tag opens the line
            ' editor on it.
            Dim line = form.page2_L_panel_flpOrderDetalis.Controls.OfType(Of UcOrderDetails)().First(Function(c) c.Visible AndAlso c.ProductNameTb.Text = "Pollo")
            BtnClickII(line.Tag.ToString())
            ' Confirming without changes must keep the line's 'Cook' routing, so the next print
            ' sends Pollo, and only Pollo, to the kitchen.
            UcOrderDetailsRemark1.btnOK.PerformClick()
            BtnClickII("printTicket:auto")
            Dim kitchen = printer.WaitJobs(1).Single()
            form.Close()
            Assert.Contains("Pollo", kitchen)
            Assert.DoesNotContain("Arroz", kitchen)
        End Using
    End Sub

    ''' <summary>
    ''' With no lines, printing order 1001 must send no job and instead show Dialog1 with '单据为空！'.
    ''' </summary>
    <Fact>
    Public Sub PrintingAnEmptyOrderSaysSo()
        Using server As New SqlServerStandIn(), printer As New PrinterStandIn()
            StartWithOrder(server, printer, False)
            Dim said As String = Nothing
            ' This is registered before the click because the dialog appears during it; the text
            ' is kept and the dialog closed so the click can return.
            OrderJobsProgram.Answer(Of Dialog1)(Sub(d)
                                                    said = d.LabelInfo.Text
                                                    d.Close()
                                                End Sub)
            BtnClickII("printTicket:auto")
            MyProject.Forms.FormRes.Close()
            Assert.Equal("单据为空！", said)
            Assert.Empty(printer.Jobs())
        End Using
    End Sub
End Class
