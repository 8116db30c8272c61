Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports DORVOLIO.EnumsRes
Imports DORVOLIO.Restaurant
Imports FreeRes2019.My

''' <summary>
''' The print jobs (J16, J22) from the program's start, with the printer settings of
''' configWeb pointed at the ESC/POS printer stand-in; each test reads what the stand-in received.
''' </summary>
<Collection("Program state")>
Public Class PrintingJobsTests

    ''' <summary>Starts the program on a new database with printing on and every printer of configWeb at the
    ''' stand-in, and opens order 1001 of table "Mesa 1": 2 x Arroz 3.50 and 1 x Pollo 5.00 for the kitchen.</summary>
    Friend Shared Sub StartWithOrder(server As SqlServerStandIn, printer As PrinterStandIn, Optional withLines As Boolean = True)
        MySettings.Default.colordre = "127.0.0.1," & server.Port
        Using init As New FormInit
            Assert.Equal(DialogResult.OK, init.ShowDialog())
        End Using
        Dim service As New Rservice
        For Each key In {ConfigKey.Printer, ConfigKey.PrinterCook, ConfigKey.PrinterCookII, ConfigKey.PrinterBar, ConfigKey.PrinterInvoice}
            service.SetConfig(key, printer.Setting)
        Next
        service.SetConfig(ConfigKey.PrintEnable, "1")
        G.CFG_Printer = Nothing
        Sql(server, "INSERT INTO Customers (CustomerID, CompanyName) VALUES ('1', 'Mesa 1')")
        Sql(server, $"INSERT INTO Orders (OrderID, CustomerID, ShipCity, Status, TaxInclude, OrderDate, RequiredDate) VALUES (1001, '1', 'Mesa 1', '服务中', 1, '{Date.Today:yyyy-MM-dd}', '{Date.Today:yyyy-MM-dd}')")
        Sql(server, "INSERT INTO Categories (CategoryName, PrintCookTicket, Visible) VALUES ('Platos', 0, 1), ('Cocina', 1, 1)")
        Sql(server, "INSERT INTO Products (UserCode, ProductName, UnitPrice, CategoryID) VALUES ('A1', 'Arroz', 3.5, 1), ('P1', 'Pollo', 5, 2)")
        If withLines Then
            Sql(server, "INSERT INTO [Order Details] (OrderID, ProductID, UserCode, ProductName, Quantity, UnitPrice, Discount, Action, PrnQty) VALUES (1001, 1, 'A1', 'Arroz', 2, 3.5, 0, '', 2)")
            Sql(server, "INSERT INTO [Order Details] (OrderID, ProductID, UserCode, ProductName, Quantity, UnitPrice, Discount, Action, PrnQty) VALUES (1001, 2, 'P1', 'Pollo', 1, 5, 0, 'Cook', 1)")
        End If
        Dim form = MyProject.Forms.FormRes
        form.Show()
        Dim until = Date.Now.AddSeconds(60)
        Do
            Application.DoEvents()
        Loop Until Date.Now > until OrElse form.flpPay.Controls.OfType(Of Button)().Any(Function(b) b.Text = "《")
        G.Global_LastOrderID = "1001"
    End Sub

    Friend Shared Function Sql(server As SqlServerStandIn, text As String) As Object
        Using cn As New SqlConnection(server.ConnectionString), cmd As New SqlCommand(text, cn)
            cn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub J16_PrintSendsTheKitchenLinesThenTheBill()
        Using server As New SqlServerStandIn(), printer As New PrinterStandIn()
            StartWithOrder(server, printer)
            BtnClickII("printTicket:auto")
            Dim kitchen = printer.WaitJobs(1)
            BtnClickII("printTicket:auto")
            Dim jobs = printer.WaitJobs(2)
            Dim until = Date.Now.AddSeconds(20)
            Do Until Convert.ToString(Sql(server, "SELECT HisTotal FROM Orders WHERE OrderID = 1001")) <> "" OrElse Date.Now > until
                Application.DoEvents()
            Loop
            MyProject.Forms.FormRes.Close()
            Assert.Equal(12D, Convert.ToDecimal(Sql(server, "SELECT HisTotal FROM Orders WHERE OrderID = 1001")))
            Assert.Contains("Pollo", kitchen.Single())
            Assert.DoesNotContain("Arroz", kitchen.Single())
            Assert.Contains("2   Arroz", jobs(1))
            Assert.Contains("1   Pollo", jobs(1))
            Assert.Contains("12.00", jobs(1))
            Assert.Equal(0D, Convert.ToDecimal(Sql(server, "SELECT PrnQty FROM [Order Details] WHERE UserCode = 'P1'")))
        End Using
    End Sub

    <Fact>
    Public Sub J22_TheLabelButtonPrintsALabelALine()
        Using server As New SqlServerStandIn(), printer As New PrinterStandIn()
            Dim folder = IO.Path.Combine(printer.OutFolder, "tsc")
            IO.Directory.CreateDirectory(folder)
            Environment.SetEnvironmentVariable("TSCLIB_OUT", folder)
            StartWithOrder(server, printer)
            BtnClickII("btnTscLabel")
            Dim file = IO.Path.Combine(folder, "tsc_labels.txt")
            Dim until = Date.Now.AddSeconds(20)
            Do Until IO.File.Exists(file) AndAlso IO.File.ReadAllLines(file).Length >= 2 OrElse Date.Now > until
                Application.DoEvents()
            Loop
            MyProject.Forms.FormRes.Close()
            Dim labels = IO.File.ReadAllLines(file)
            Assert.Equal(2, labels.Length)
            Assert.Contains("Arroz", labels(0))
        End Using
    End Sub
End Class
