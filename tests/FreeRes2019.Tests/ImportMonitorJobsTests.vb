Imports System.IO
Imports System.Windows.Forms
Imports FreeRes2019.My
Imports MiniExcelLibs

''' <summary>
''' MariaDB (Debian's mariadb-server) on 127.0.0.1 on a free port with a new data folder; the init file it
''' runs at start (one statement a line) makes the database. It runs until the "Program state" tests end (StandIns).
''' </summary>
Public NotInheritable Class MariaDbServer
    ''' <summary>
    ''' The port is picked once per server, before the server starts, and is used both in the start
    ''' arguments and in WaitForPort.
    ''' </summary>
    Public ReadOnly Property Port As Integer = FreePort()

    Public Sub New(initSql As String)
        ' Each server gets a new folder for its data, socket, error log and init file, so runs do
        ' not share state.
        Dim dir = Path.Combine(Path.GetTempPath(), "mariadb-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "init.sql"), initSql)
        ' mariadb-install-db creates the system tables in the data folder; the server is started
        ' only after it exits.
        Process.Start(New ProcessStartInfo("mariadb-install-db", $"--no-defaults --datadir=""{dir}/data"" --user=root --skip-test-db") With {.UseShellExecute = False, .RedirectStandardOutput = True}).WaitForExit()
        ' The socket is placed in the test folder, and the server listens on loopback only.
        Dim server = Track(Process.Start(New ProcessStartInfo("/usr/sbin/mariadbd", $"--no-defaults --datadir=""{dir}/data"" --port={Port} --bind-address=127.0.0.1 --socket=""{dir}/mysqld.sock"" --user=root --log-error=""{dir}/error.log"" --init-file=""{dir}/init.sql""") With {.UseShellExecute = False}))
        WaitForPort(Port, server)
    End Sub
End Class

''' <summary>The order program with the kitchen and pass monitor modules enabled.</summary>
Public NotInheritable Class MonitorProgram
    Inherits OrderJobsProgram

    Public Sub New()
        MyBase.New(Sub(p)
                       ' With both modules on, the pass monitor test expects exactly one
                       ' FormMonitor1 and one FormMonitor2 to be open.
                       p.Server.Exec("UPDATE configWeb SET kevalue='1' WHERE keyname IN ('EnableTransferModule','EnableCookMonitorModule')")
                       ' The dishes carry their code as barcode too, as the menu editor saves them.
                       p.Server.Exec("UPDATE Products SET BarCode = UserCode")
                   End Sub)
    End Sub
End Class

<Collection("Program state"), AnswersEnd>
Public Class ImportMonitorJobsTests
    Implements IClassFixture(Of MonitorProgram)

    Private ReadOnly p As MonitorProgram

    Public Sub New(program As MonitorProgram)
        p = program
    End Sub

    <Fact>
    Public Sub ProductsFromExcelAndFromADalsaVexDatabaseSavedAndExported()
        ' The source database has a user caja with rights on dalsavextaurant, two classes and
        ' three dishes, each with two prices.
        Dim dalsavex As New MariaDbServer("CREATE DATABASE dalsavextaurant;
CREATE USER 'caja'@'localhost' IDENTIFIED BY 'clave';
GRANT ALL ON dalsavextaurant.* TO 'caja'@'localhost';
CREATE TABLE dalsavextaurant.menuclase (ClaseID smallint PRIMARY KEY, NombreES varchar(80) NOT NULL, NombreCN varchar(80) NOT NULL);
CREATE TABLE dalsavextaurant.menu (MenuID varchar(8) PRIMARY KEY, NombreES varchar(80) NOT NULL, NombreCN varchar(80) NOT NULL, Descuento float(5,2), Precio1 decimal(13,4), Precio2 decimal(13,4), ClaseID smallint);
INSERT INTO dalsavextaurant.menuclase VALUES (1,'Carnes','Rou'),(2,'Vinos','Jiu');
INSERT INTO dalsavextaurant.menu VALUES ('A12','Paella','Haixianfan',0,12.5,14,1),('C2','Cordero','Yangrou',0,18,20,1),('V1','Rioja','Hongjiu',0,15,16,2);")
        Dim xlsx = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xlsx")
        ' Headed as the grid's columns; the third row repeats the code of the first: the save keeps the first.
        Dim row = Function(code As String, name As String, price As Decimal) New Dictionary(Of String, Object) From {{"编号", code}, {"条码", code}, {"名称", name}, {"售价", price}, {"类别", "Postres"}}
        ' The file has three rows with P1 twice: Flan at 4.5 comes first and Flan doble at 6 comes
        ' last.
        MiniExcel.SaveAs(xlsx, {row("P1", "Flan", 4.5D), row("P2", "Tarta", 5D), row("P1", "Flan doble", 6D)})
        p.Form.btnLeft7.PerformClick()
        p.Form.btnImportDatas.PerformClick()
        Dim f = Application.OpenForms.OfType(Of FormImportDatas)().Single()
        ' The helper clears the log, saves, waits for 操作成功 and checks the count after 添加. The log
        ' text is given as the failure message.
        Dim save = Sub(added As String)
                       f.TextBoxLog.Text = ""
                       f.btn保存编辑.PerformClick()
                       Assert.True(OrderJobsProgram.WaitFor(Function() f.TextBoxLog.Text.Contains("操作成功")), f.TextBoxLog.Text)
                       Assert.Contains($"添加 {added} ", f.TextBoxLog.Text)
                   End Sub
        ' The file dialog's answer is queued before the click that opens it.
        OrderJobsProgram.Reply(xlsx, DialogResult.OK)
        f.btn导入Excel.PerformClick()
        ' The list keeps all three rows, including the repeated P1; only the save drops the
        ' repeat.
        Assert.True(OrderJobsProgram.WaitFor(Function() f.Items.Count = 3))
        save("2")
        ' Flan keeps 4.5 from the first P1 row. Prices come back with four decimals.
        Assert.Equal({"Flan|4.5000|Postres", "Tarta|5.0000|Postres"}, p.Server.Rows("SELECT ProductName, UnitPrice, CategoryName FROM Products p JOIN Categories c ON c.CategoryID = p.CategoryID WHERE UserCode LIKE 'P%' ORDER BY UserCode"))
        ' A second file is merged into the list: its rows first, then the rows already listed under other codes.
        Dim xlsx2 = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xlsx")
        MiniExcel.SaveAs(xlsx2, {row("P3", "Natillas", 3D)})
        OrderJobsProgram.Reply(xlsx2, DialogResult.OK)
        f.btn导入Excel.PerformClick()
        Assert.True(OrderJobsProgram.WaitFor(Function() f.Items.Count = 4), String.Join(",", f.Items.Select(Function(i) i.UserCode)))
        ' P3 comes from the new file, then P1, P2 and the second P1 from before, none of which
        ' uses code P3.
        Assert.Equal({"P3", "P1", "P2", "P1"}, f.Items.Select(Function(i) i.UserCode))

        ' These answer, in order, the dialogs that btn导入博浩 opens: No to the first, then the server
        ' text with the port appended, the database, the user, the password and OK.
        OrderJobsProgram.Reply(DialogResult.No, $"127.0.0.1;Port={dalsavex.Port}", "dalsavextaurant", "caja", "clave", DialogResult.OK)
        f.btn导入博浩.PerformClick()
        ' Categories come from menuclase by ClaseID, and names from NombreES. The rows are sorted
        ' because the grid's order is not checked.
        Assert.Equal({"A12|Paella|Carnes", "C2|Cordero|Carnes", "V1|Rioja|Vinos"}, CType(f.DgvProducts.DataSource, IEnumerable(Of DORVOLIO.Models.ProductsImportRes)).Select(Function(r) $"{r.UserCode}|{r.ProductName}|{r.CategoryName}").OrderBy(Function(s) s))
        ' Paella (A12) is on the menu already: it is matched and not added again.
        save("2")
        Assert.Contains("已存在不重复添加 1", f.TextBoxLog.Text)
        ' The price is taken from Precio1: 18 and 15, not 20 and 16.
        Assert.Equal({"Cordero|18.0000|Carnes", "Rioja|15.0000|Vinos"}, p.Server.Rows("SELECT ProductName, UnitPrice, CategoryName FROM Products p JOIN Categories c ON c.CategoryID = p.CategoryID WHERE UserCode IN ('C2','V1') ORDER BY UserCode"))

        Dim desktop = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(desktop)
        ' The export goes to the desktop folder, which .NET on Linux reads from XDG_DESKTOP_DIR;
        ' pointing it at a new folder keeps the file there.
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", desktop)
        OrderJobsProgram.Reply(DialogResult.OK)
        f.btn导出.PerformClick()
        ' The sheet has three data rows, one for each dish now in the grid; the first row is read
        ' as headers.
        Assert.Equal(3, MiniExcel.Query(Path.Combine(desktop, "导出.xlsx"), True).Count())
        f.Close()
    End Sub

    <Fact>
    Public Sub ThePassMonitorListsTheWaitingDishesAndATableClickedPassesIt()
        Dim monitor = Application.OpenForms.OfType(Of FormMonitor2)().Single()
        Dim cook = Application.OpenForms.OfType(Of FormMonitor1)().Single()
        ' OpenTable returns the order ID, which is used later to read the details back.
        Dim one = p.OpenTable("Mesa 7")
        p.Press("A12")
        Dim two = p.OpenTable("Mesa 8")
        p.Press("A12")
        Dim shown = Function(panel As FlowLayoutPanel) panel.Controls.OfType(Of UcOrderDetails)().Where(Function(c) c.Visible).Select(Function(c) $"{c.ProductNameTb.Text} {c.Quantity.Text}").ToArray()
        ' Both monitors add up the two A12 orders into one line, Paella 2.
        Assert.True(OrderJobsProgram.WaitFor(Function() shown(monitor.flpOrderDetalis).SequenceEqual({"Paella 2"}) AndAlso shown(cook.flpOrderDetalis).SequenceEqual({"Paella 2"})))
        ' The tag of the first visible detail is run through BtnClickII. The monitor then lists
        ' one row for each table holding the dish.
        BtnClickII(monitor.flpOrderDetalis.Controls.OfType(Of UcOrderDetails)().First(Function(c) c.Visible).Tag.ToString())
        Dim tables = monitor.flpDesk.Controls.OfType(Of UcMonitor2Done)().ToList()
        Assert.Equal({"Mesa 7 X 1", "Mesa 8 X 1"}, tables.Select(Function(t) t.ProductNameTb.Text & t.ProductName2.Text).OrderBy(Function(s) s))
        ' OnMouseClick is protected, so it is invoked through reflection with a left click at 5,5
        ' on Mesa 7's row.
        Dim click = GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        click.Invoke(tables.First(Function(t) t.ProductNameTb.Text = "Mesa 7"), {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
        ' Mesa 7's detail loses its Action, while Mesa 8's detail stays Cook.
        Assert.Equal({$"{one}|", $"{two}|Cook"}, p.Server.Rows("SELECT OrderID, Action FROM [Order Details] WHERE OrderID IN (@p0,@p1) ORDER BY OrderID", one, two))
        ' One Paella is left waiting.
        Assert.True(OrderJobsProgram.WaitFor(Function() shown(monitor.flpOrderDetalis).SequenceEqual({"Paella 1"})))
    End Sub
End Class
