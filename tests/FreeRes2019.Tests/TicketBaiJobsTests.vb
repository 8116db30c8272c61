Imports System.Windows.Forms
Imports DORVOLIO.EnumsRes
Imports DORVOLIO.Restaurant
Imports DORVOLIO.TicketBAI.Service
Imports FreeRes2019.My

''' <summary>
''' The TicketBAI jobs from the program's start, with configWeb ticketbaiApi pointed at
''' the TicketBAI stand-in (stubs/TicketBai) and the printers at the printer stand-in.
''' </summary>
<Collection("Program state"), AnswersEnd>
Public Class TicketBaiJobsTests
    Implements IDisposable
    ''' <summary>The shop's NIF: a well-formed CIF.</summary>
    Private Const Nif = "B12345674"

    ''' <summary>Starts the TicketBAI stand-in on a free port and the program with order 1001 (12.00 at 10%,
    ''' PrintingJobsTests.StartWithOrder), TicketBAI on and configWeb ticketbaiApi at the stand-in.</summary>
    Private Shared Function StartWithTicketBai(server As SqlServerStandIn, printer As PrinterStandIn) As Rservice
        Dim port = FreePort()
        Start("TicketBai", $"--port {port}")
        ' Each pair holds the key name first and its value second, but the statement binds the
        ' value to @p0 and the key to @p1, so the indexes are swapped on purpose.
        For Each setting In {({"TicketBAI", "1"}), ({"NIF", Nif}), ({"ticketbaiApi", $"http://127.0.0.1:{port}"}), ({"ticketbaiApiKey", "clave-tienda"})}
            server.Exec("UPDATE configWeb SET kevalue = @p0 WHERE keyname = @p1", setting(1), setting(0))
        Next
        PrintingJobsTests.StartWithOrder(server, printer, False)
        ' Two lines fill the order: 2 × 3.5 + 1 × 5 = 12.00, all at a tax of 0.1. With tax
        ' included that gives a base of 12.00 / 1.1 = 10.91 and a VAT of 1.09, the figures checked
        ' on the ticket and in the report.
        server.Exec("INSERT INTO [Order Details] (OrderID, ProductID, UserCode, ProductName, Quantity, UnitPrice, Discount, Tax, Action, PrnQty) VALUES (1001, 1, 'A1', 'Arroz', 2, 3.5, 0, 0.1, '', 0), (1001, 2, 'P1', 'Pollo', 1, 5, 0, 0.1, '', 0)")
        ' The TicketBAI code, stored and kept in the settings (S) as the configuration page does.
        Dim service As New Rservice
        ' The code goes both into the database config and into S. Dispose clears S again after
        ' each test, because xUnit makes a new instance of the class for every test and disposes
        ' it afterwards.
        service.SetConfig(ConfigKey.TicketBAICode, "TB-1")
        S.TicketBAICode = "TB-1"
        Return service
    End Function

    ''' <summary>The TicketBAI code of the settings (S) lasts beyond the program: the next tests start without it.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        S.TicketBAICode = Nothing
    End Sub

    <Fact>
    Public Sub PayingRegistersTheInvoiceAndTheTicketCarriesItsNumberAndQr()
        Using server As New SqlServerStandIn(), printer As New PrinterStandIn()
            StartWithTicketBai(server, printer)
            BtnClickII("flpPay:Cash")
            ' The pay panel puts the total in the cash box once shown.
            Assert.True(OrderJobsProgram.WaitFor(Function() UcPay1.Visible AndAlso UcPay1.TextBoxCash.Text = UcPay1.TextBoxTTOTAL.Text))
            ' Printing not asked for: the order has no e-invoice yet, so the ticket prints all the same.
            UcPay1.CheckBoxPrn.Checked = False
            UcPay1.ButtonPayOk.PerformClick()
            Assert.True(OrderJobsProgram.WaitFor(Function() printer.Jobs().Any(Function(j) j.Contains("Numero de factura"))))
            Dim ticket = printer.Jobs().Last(Function(j) j.Contains("Numero de factura"))
            ' The order's Status turns to the settled value once paying finishes. Waiting for it
            ' lets the E_Invoice checks below see the finished row.
            Assert.True(OrderJobsProgram.WaitFor(Function() Convert.ToString(server.Scalar("SELECT Status FROM Orders WHERE OrderID = 1001")) = "已结账"))
            ' The main form is closed before the asserts, so a failing assert does not leave it
            ' open.
            MyProject.Forms.FormRes.Close()
            ' Series T and number 1 are joined with "|". They should match "T/1" printed on the
            ' ticket.
            Assert.Equal("T|1|Signed", server.Scalar("SELECT serie + '|' + numero + '|' + status FROM E_Invoice WHERE OrderID = 1001"))
            Assert.Contains("Numero de factura : T/1", ticket)
            ' This is the 10% line traced above: base 10.91, VAT 1.09, total 12.00.
            Assert.Matches("10%\s+10\.91\s+1\.09\s+12\.00", ticket)
            ' GS "(k" is the ESC/POS command family for 2D symbols, so the ticket carries a
            ' printed QR code.
            Assert.Contains(ChrW(&H1D) & "(k", ticket)
            Assert.Contains($"/qr?id=TBAI-{Nif}-", ticket)
            Assert.StartsWith($"TBAI-{Nif}-", Convert.ToString(server.Scalar("SELECT EInvoiceUUID FROM Orders WHERE OrderID = 1001")))
        End Using
    End Sub

    <Fact>
    Public Sub TheTicketBaiFormShowsTheMonthlyAndDailyVatAndExportsIt()
        Using server As New SqlServerStandIn(), printer As New PrinterStandIn()
            Dim service = StartWithTicketBai(server, printer)
            ' Order 1002 is dated today, so it falls in both the monthly and daily periods. Its
            ' single line of 12.1 at 0.21 with tax included gives a base of 10.00 and a VAT of
            ' 2.10.
            server.Exec("INSERT INTO Orders (OrderID, CustomerID, ShipCity, Status, TaxInclude, OrderDate, RequiredDate) VALUES (1002, '1', 'Mesa 1', '服务中', 1, @p0, @p0)", Date.Today.ToString("yyyy-MM-dd"))
            server.Exec("INSERT INTO [Order Details] (OrderID, ProductID, UserCode, ProductName, Quantity, UnitPrice, Discount, Tax) VALUES (1002, 1, 'V1', 'Vino', 1, 12.1, 0, 0.21)")
            For Each id In {1001, 1002}
                Dim registered = service.导出TicketBAI(id, Nif, 0)
                ' Each registration is awaited through its task, and ErrorCodigo must be 0 for
                ' both orders before the report is opened.
                Assert.True(OrderJobsProgram.WaitFor(Function() registered.IsCompleted))
                Assert.Equal(0, registered.Result.ErrorCodigo)
            Next
            Dim form = MyProject.Forms.FormRes
            form.btnLeft7.PerformClick()
            form.btnTicketBaiReport.PerformClick()
            ' Single also asserts that exactly one report form is open.
            Dim report = Application.OpenForms.OfType(Of FormRepostTicketBai)().Single()
            report.btn查询.PerformClick()
            Assert.True(OrderJobsProgram.WaitFor(Function() report.dgvMounth.DataSource IsNot Nothing))
            Dim monthly = CType(report.dgvMounth.DataSource, List(Of TicketBai_InformesDeIvaBase))
            ' Tab 1 holds the daily view, and the same query button fills it.
            report.TabControl1.SelectedIndex = 1
            report.btn查询.PerformClick()
            Assert.True(OrderJobsProgram.WaitFor(Function() report.DgvProducts.DataSource IsNot Nothing))
            Dim daily = CType(report.DgvProducts.DataSource, List(Of TicketBai_InformesDeIvaBase))
            Dim file = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), "导出TB.xlsx")
            ' The Desktop folder may not exist on the test machine, so it is created. The old file
            ' is deleted so that the Exists check sees this run's export only.
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
            IO.File.Delete(file)
            ' The OK answer is set before the click that leads to it.
            OrderJobsProgram.Reply(DialogResult.OK)
            report.btn导出.PerformClick()
            ' The title is read before the form closes.
            Dim title = report.TextBoxTitle.Text
            report.Close()
            form.Close()
            ' Tipo_iva formatted with "0" gives 10 and 21, the rates as whole percentages. Base,
            ' quota and total get two decimals.
            Dim rows = Function(r As List(Of TicketBai_InformesDeIvaBase)) r.Select(Function(x) $"{x.Periodo}|{x.Tipo_iva:0}|{x.Base:0.00}|{x.Cuota_iva:0.00}|{x.Total:0.00}")
            ' These formats match Periodo: year-month for the monthly tab and day-month-year for
            ' the daily one.
            Dim month = Date.Today.ToString("yyyy-MM"), day = Date.Today.ToString("dd-MM-yyyy")
            Assert.Equal({$"{month}|10|10.91|1.09|12.00", $"{month}|21|10.00|2.10|12.10"}, rows(monthly))
            Assert.Equal({$"{day}|10|10.91|1.09|12.00", $"{day}|21|10.00|2.10|12.10"}, rows(daily))
            Assert.Contains("Nº de facturas: 2", title)
            Assert.True(IO.File.Exists(file))
            IO.File.Delete(file)
        End Using
    End Sub

    <Fact>
    Public Sub TheVerificationButtonShowsTheAnswerAndAWrongNifIsRefused()
        Using server As New SqlServerStandIn(), printer As New PrinterStandIn()
            Dim service = StartWithTicketBai(server, printer)
            Dim form = MyProject.Forms.FormRes
            form.btnLeft7.PerformClick()
            Dim seen As New List(Of String)
            ' ReadMessage hands the next message shown to seen.Add, so the verification answer can
            ' be read without a user.
            OrderJobsProgram.ReadMessage(AddressOf seen.Add)
            form.btnFace2faceVerification.PerformClick()
            Assert.True(OrderJobsProgram.WaitFor(Function() seen.Count = 1))
            ' The setting is read when the main form starts: it is opened again.
            form.Close()
            ' This NIF differs from the valid one only in its last character, which the expected
            ' answer reports as a wrong check digit.
            service.SetConfig(ConfigKey.NIF, "B12345679")
            form = MyProject.Forms.FormRes
            form.Show()
            ' The "《" button in the pay panel marks the main form as loaded, as in StartTests.
            Assert.True(OrderJobsProgram.WaitFor(Function() form.flpPay.Controls.OfType(Of Button)().Any(Function(b) b.Text = "《")))
            form.btnLeft7.PerformClick()
            OrderJobsProgram.ReadMessage(AddressOf seen.Add)
            form.btnFace2faceVerification.PerformClick()
            Assert.True(OrderJobsProgram.WaitFor(Function() seen.Count = 2))
            form.Close()
            ' The first answer is code 0 for the shop's own NIF. The second is code 3, refusing
            ' the changed one.
            Assert.Contains($"0: Verificación correcta: {Nif} (CIF)", seen(0))
            Assert.Contains("3: NIF del emisor no válido: B12345679 (CIF con dígito de control incorrecto)", seen(1))
        End Using
    End Sub
End Class
