Imports System.IO
Imports System.Windows.Forms
Imports FreeRes2019.My

''' <summary>The program started on a database with three tables, an admin password and the key timer on.</summary>
Public NotInheritable Class AdminJobsProgram
    Inherits OrderJobsProgram

    ''' <summary>
    ''' Before the program starts, the setup adds tables 1 to 3, named Mesa 1 to Mesa 3, in group 1.
    ''' It sets the admin password to 1234, turns FreekeyTimer on and clears G.isAdmin. The function
    ''' passed with the setup holds once the configuration page lists a described row whose item ID
    ''' is above zero.
    ''' </summary>
    Public Sub New()
        MyBase.New(Sub(p)
                       For i = 1 To 3
                           ' The values follow @p0 and @p1 in order. BusyTablesFirstIsALocalOption
                           ' relies on the names Mesa 1 and Mesa 3 made here.
                           p.Server.Exec("INSERT INTO Customers (CustomerID, CompanyName, CusGroup) VALUES (@p0,@p1,1)", i, $"Mesa {i}")
                       Next
                       ' OpenConfigPage and TheAdminPasswordUnlocksTheAdminPages log in with this
                       ' password.
                       p.Server.Exec("UPDATE configWeb SET kevalue = '1234' WHERE keyname = 'AdminPW'")
                       ' TheFreeResKeyTimerAndATypedKeyAreSaved expects the timer to be running
                       ' already because of this setting.
                       p.Server.Exec("UPDATE configWeb SET kevalue = 'True' WHERE keyname = 'FreekeyTimer'")
                       ' Starting locked means that btnLeft8 first lands on the lock page.
                       G.isAdmin = False
                   End Sub, Function(f) f.flpConfig.Controls.OfType(Of UcConfig)().Any(Function(c) c.Descr.Text <> "" AndAlso c.item.ID > 0))
    End Sub
End Class

''' <summary>The admin jobs: licence edition, admin lock, database setup, settings, language,
''' update, key and on-screen keyboard, from the program's start through the controls of its pages.</summary>
<Collection("Program state"), AnswersEnd>
Public Class AdminJobsTests
    Implements IClassFixture(Of AdminJobsProgram)

    ''' <summary>
    ''' xUnit shares one program per test class through IClassFixture. Every test works on the same
    ''' form and database and sees what earlier tests changed, so each test sets or puts back the
    ''' state it relies on, such as G.isAdmin or the database server setting.
    ''' </summary>
    Private ReadOnly p As AdminJobsProgram

    Public Sub New(program As AdminJobsProgram)
        p = program
    End Sub

    ''' <summary>Types the text into the next input box and presses OK.</summary>
    Private Shared Sub Type(text As String)
        ' Only a window of the exact type Form that holds a TextBox matches, so the program's own
        ' form classes are passed over. The first TextBox gets the text, and setting DialogResult
        ' to OK closes the modal box as its OK button would.
        OrderJobsProgram.Answer(Of Form)(Sub(f)
                                             f.Controls.OfType(Of TextBox)().First().Text = text
                                             f.DialogResult = DialogResult.OK
                                         End Sub, Function(f) f.GetType() Is GetType(Form) AndAlso f.Controls.OfType(Of TextBox)().Any())
    End Sub

    ''' <summary>A click on a control without PerformClick (a label).</summary>
    Private Shared Sub Click(c As Control)
        ' OnClick is protected, so it is called through reflection. It raises Click as a mouse
        ' click does, and it works for any control, including labels, which have no PerformClick.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>Opens the configuration page, through the lock page with the admin password while locked.</summary>
    Private Sub OpenConfigPage()
        ' While the program is locked, btnLeft8 shows page 8, the lock page. Once logged in, it
        ' goes straight to page 7.
        p.Form.btnLeft8.PerformClick()
        If p.Form.TabControlMain.SelectedIndex = 8 Then
            p.Form.TextBoxAdminPW.Text = "1234"
            p.Form.btnLogin.PerformClick()
        End If
        ' Either way the test goes on only from page 7, the configuration page.
        Assert.Equal(7, p.Form.TabControlMain.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Xlib calls into libX11, used only by Activate to set a property on the X server the tests
    ''' run against.
    ''' </summary>
    Private Declare Function XOpenDisplay Lib "libX11.so.6" (name As IntPtr) As IntPtr
    Private Declare Function XDefaultRootWindow Lib "libX11.so.6" (display As IntPtr) As IntPtr
    Private Declare Ansi Function XInternAtom Lib "libX11.so.6" (display As IntPtr, name As String, onlyIfExists As Boolean) As IntPtr
    ''' <summary>
    ''' data is passed ByRef as one IntPtr, so a count of 1 hands the server a single 32-bit item:
    ''' the window handle.
    ''' </summary>
    Private Declare Function XChangeProperty Lib "libX11.so.6" (display As IntPtr, window As IntPtr, prop As IntPtr, type As IntPtr, format As Integer, mode As Integer, ByRef data As IntPtr, count As Integer) As Integer
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (display As IntPtr) As Integer

    ''' <summary>Makes the form the active window as a window manager would (Xvfb runs none): the X root window's
    ''' _NET_ACTIVE_WINDOW, where SendKeys looks for the window to type into.</summary>
    Private Shared Sub Activate(f As Form)
        ' IntPtr.Zero opens the display named by the DISPLAY environment variable.
        Dim display = XOpenDisplay(IntPtr.Zero)
        ' The form's handle goes into _NET_ACTIVE_WINDOW on the root window. Because onlyIfExists
        ' is False, the atom is created if it does not exist yet.
        XChangeProperty(display, XDefaultRootWindow(display), XInternAtom(display, "_NET_ACTIVE_WINDOW", False), New IntPtr(33), 32, 0, f.Handle, 1)
        ' Closing the display also sends the queued property change to the server; until then the
        ' request can sit in the client's buffer.
        XCloseDisplay(display)
        ' Form.Activate makes the form active inside the program as well.
        f.Activate()
    End Sub

    <Fact>
    Public Sub NoLicenceServerLeavesThePersonalEditionAlsoForATypedCode()
        OpenConfigPage()
        ' The version label is clicked as a user would click it; with no licence server reachable,
        ' it keeps 个人版.
        Click(p.Form.LabelVer)
        Assert.Equal("个人版", p.Form.LabelVer.Text)
        ' What Label6 does with the code typed into its input box (it then restarts the program).
        Assert.Equal("个人版", checkVer("ABCD-2026"))
        ' Neither the typed code nor an expiry date may be stored. The expected ';' is the query's
        ' text for the two keys when neither holds a value.
        Assert.Equal(";", p.Server.Row("SELECT kevalue FROM configWeb WHERE keyname IN ('AutCode', 'ExpiredDate')"))
    End Sub

    <Fact>
    Public Sub TheAdminPasswordUnlocksTheAdminPages()
        ' This is set here rather than left to the fixture, because other tests in the class log
        ' in.
        G.isAdmin = False
        p.Form.btnLeft8.PerformClick()
        Assert.Equal(8, p.Form.TabControlMain.SelectedIndex)
        p.Form.TextBoxAdminPW.Text = "0000"
        p.Form.btnLogin.PerformClick()
        ' A wrong password keeps the lock page and leaves btnLeft3 disabled. The values are
        ' compared as text, so one assertion covers both.
        Assert.Equal({"8", "False"}, {p.Form.TabControlMain.SelectedIndex.ToString(), p.Form.btnLeft3.Enabled.ToString()})
        p.Form.TextBoxAdminPW.Text = "1234"
        p.Form.btnLogin.PerformClick()
        ' The right password moves to page 7, enables btnLeft3 and sets G.isAdmin.
        Assert.Equal({"7", "True", "True"}, {p.Form.TabControlMain.SelectedIndex.ToString(), p.Form.btnLeft3.Enabled.ToString(), G.isAdmin.ToString()})
    End Sub

    <Fact>
    Public Sub ADatabaseServerThatCannotBeReachedIsSavedAndReported()
        OpenConfigPage()
        ' The answer is queued before the click, because Label5 asks for the server in a modal
        ' input box. The host,port form names port 1 on loopback, which the test expects to be
        ' unreachable.
        Type("127.0.0.1,1")
        Click(p.Form.Label5)
        ' Label5 stores the typed server in the colordre setting right away.
        Assert.Equal("127.0.0.1,1", MySettings.Default.colordre)
        Dim message = ""
        ' This answer is queued for the input box that btnCfgDb opens.
        Type("<DB_CONFIG_PASSWORD>")
        ' The next message the program shows is captured instead of waiting for a click.
        OrderJobsProgram.ReadMessage(Sub(m) message = m)
        p.Form.btnCfgDb.PerformClick()
        Assert.Equal("请检查数据连接", message)
        ' A new start (an application domain of its own, which reads the settings anew) gets the saved server.
        Dim start = AppDomain.CreateDomain("start", Nothing, AppDomain.CurrentDomain.SetupInformation)
        ' DoCallBack runs ReadServer inside the other domain. ReadServer is a Shared method with
        ' no captured variables, so it can cross the domain boundary.
        start.DoCallBack(AddressOf ReadServer)
        Assert.Equal("127.0.0.1,1", start.GetData("colordre"))
        AppDomain.Unload(start)
        ' The shared program is pointed back at the working server and the setting is saved, so
        ' later tests in the collection reach the database.
        MySettings.Default.colordre = "127.0.0.1," & p.Server.Port
        MySettings.Default.Save()
        ' A new FormInit checks the connection against the restored server. Call is needed to run
        ' a method on a New expression as a statement.
        Call New FormInit().TestDbConnection()
    End Sub

    ''' <summary>
    ''' This runs in the second domain. SetData leaves the value in that domain's data, where
    ''' GetData reads it from the first domain.
    ''' </summary>
    Private Shared Sub ReadServer()
        AppDomain.CurrentDomain.SetData("colordre", MySettings.Default.colordre)
    End Sub

    <Fact>
    Public Sub TheSettingsEditorSearchesSavesAndChecksNumbers()
        OpenConfigPage()
        ' The rows are read anew on every call, because each search changes the list. Rows with an
        ' empty cfgID are left out.
        Dim rows = Function() p.Form.flpConfig.Controls.OfType(Of UcConfig)().Where(Function(r) r.cfgID <> "").ToList()
        ' PrintEnable is a KeyType 2 setting; this test edits it with CheckBox1 further on.
        Assert.Contains(rows(), Function(r) r.item.keyname = "PrintEnable" AndAlso r.item.KeyType = 2)
        p.Form.UcSerchConfig.SearchTextBox.Text = "DefaultTax"
        ' Searching for DefaultTax leaves exactly one row, which shows the stored 10.
        Assert.Equal({"DefaultTax|10"}, rows().Select(Function(r) r.item.keyname & "|" & r.kevalue.Text))
        ' Typing alone saves: the database holds 12.5 without any save button being pressed.
        rows()(0).kevalue.Text = "12.5"
        Assert.Equal("12.5", p.Server.Row("SELECT kevalue FROM configWeb WHERE keyname = 'DefaultTax'"))
        Dim message = ""
        OrderJobsProgram.ReadMessage(Sub(m) message = m)
        ' 12.55 is refused with a message that starts with 请输入数字, while 12.5 passes.
        ' ValidateChildren raises Validating on the box.
        rows()(0).kevalue.Text = "12.55"
        rows()(0).ValidateChildren()
        ' The message can come after ValidateChildren returns, so the test waits for it.
        OrderJobsProgram.WaitFor(Function() message <> "")
        Assert.StartsWith("请输入数字", message)
        rows()(0).kevalue.Text = "12.5"
        ' ValidateChildren returns True only when no control cancelled validation.
        Assert.True(rows()(0).ValidateChildren())
        p.Form.UcSerchConfig.SearchTextBox.Text = "PrintEnable"
        ' Checking the box stores the text True.
        rows().First(Function(r) r.item.keyname = "PrintEnable").CheckBox1.Checked = True
        Assert.Equal("True", p.Server.Row("SELECT kevalue FROM configWeb WHERE keyname = 'PrintEnable'"))
        ' A text with an apostrophe is saved as typed.
        p.Form.UcSerchConfig.SearchTextBox.Text = "SiteName"
        rows().First(Function(r) r.item.keyname = "SiteName").kevalue.Text = "Bar O'Neill"
        Assert.Equal("Bar O'Neill", p.Server.Row("SELECT kevalue FROM configWeb WHERE keyname = 'SiteName'"))
    End Sub

    <Fact>
    Public Sub BusyTablesFirstIsALocalOption()
        ' Order 801 on table 3, with status 服务中, makes Mesa 3 the only busy table.
        p.Server.Exec("INSERT INTO Orders (OrderID, CustomerID, Status) VALUES (801, '3', '服务中')")
        OpenConfigPage()
        ' CheckBox3 is kept in the local MySettings as OrderbyBusyDesk.
        p.Form.CheckBox3.Checked = True
        Assert.True(MySettings.Default.OrderbyBusyDesk)
        p.Form.btnLeft1.PerformClick()
        Dim first = Function() p.Form.flpDesk.Controls.OfType(Of UcDesk)().First(Function(d) d.Visible).DeskName.Text
        ' With busy tables first, Mesa 3 comes ahead of Mesa 1 and Mesa 2.
        Assert.Equal("Mesa 3", first())
        OpenConfigPage()
        p.Form.CheckBox3.Checked = False
        p.Form.btnLeft1.PerformClick()
        ' With the option off, Mesa 1 is first again.
        Assert.Equal("Mesa 1", first())
    End Sub

    <Fact>
    Public Sub SpanishCaptionsPayModesAndTheSavedLanguage()
        ' The chosen language is written as JSON into FreeRes2019.exe.ini beside the program;
        ' after btnES the file contains "Language":"es".
        Dim ini = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FreeRes2019.exe.ini")
        OpenConfigPage()
        p.Form.btnES.PerformClick()
        ' The file can be written after the click returns, so the test polls it.
        Assert.True(OrderJobsProgram.WaitFor(Function() File.ReadAllText(ini).Contains("""Language"":""es""")))
        ' The captions change on the main form and on UcPay1 and UcInvoiceInfo1 alike: Mesas for
        ' 餐桌 and Efectivo for 现金.
        Assert.Equal({"Mesas", "Efectivo", "Efectivo"}, {p.Form.btnLeft1.Text, p.Form.flpPay.Controls.OfType(Of Button)().First(Function(b) b.Name = "flpPayCash").Text, UcPay1.LabelCash.Text})
        Assert.Equal("Imprimir factura", UcInvoiceInfo1.ButtonPrnInvoice.Text)
        ' Switching back to Chinese restores the captions and the saved language, which the other
        ' tests in the collection assert on.
        p.Form.btnCHN.PerformClick()
        Assert.Equal({"餐桌", "现金"}, {p.Form.btnLeft1.Text, p.Form.flpPay.Controls.OfType(Of Button)().First(Function(b) b.Name = "flpPayCash").Text})
        Assert.Equal({"现金", "打印发票"}, {UcPay1.LabelCash.Text, UcInvoiceInfo1.ButtonPrnInvoice.Text})
    End Sub

    <Fact>
    Public Sub TheUpdateIsDownloadedIntoPatchAndPatchNCmdIsWritten()
        ' This is a new folder laid out like the update site. Each file holds "new " followed by
        ' its own path, so every copy can be told apart.
        Dim site = Path.Combine(Path.GetTempPath(), "res-update-" & Guid.NewGuid().ToString("N"))
        For Each f In {"FreeRes2019.exe", "FreeRes2019.exe.config", "en/FreeRes2019.resources.dll", "es/FreeRes2019.resources.dll", "it/FreeRes2019.resources.dll"}
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(site, f)))
            File.WriteAllText(Path.Combine(site, f), "new " & f)
        Next
        Dim port = FreePort()
        ' Python's http.server serves the folder on a free loopback port. UseShellExecute False
        ' starts python3 directly, as a child process that can be killed later.
        Dim server = Process.Start(New ProcessStartInfo("python3", $"-m http.server {port} --bind 127.0.0.1 --directory ""{site}""") With {.UseShellExecute = False})
        ' The install folder sits inside the site folder, so deleting the site folder also removes
        ' it.
        Dim app = Directory.CreateDirectory(Path.Combine(site, "app")).FullName
        ' Both values are shared program state, kept so that Finally can put them back.
        Dim before = (G.AppPath, MySettings.Default.UpdateUrl)
        Try
            ' The test waits until the server accepts connections before the program downloads
            ' anything.
            WaitForPort(port, server)
            MySettings.Default.UpdateUrl = $"http://127.0.0.1:{port}"
            ' The program's install folder, not the working directory, gets the update.
            G.AppPath = app
            OpenConfigPage()
            ' Shell then starts PatchN.cmd, a Windows step that does not run here; what the program did is in Patch\.
            Record.Exception(Sub() p.Form.btnUpdate.PerformClick())
            Assert.Equal("new es/FreeRes2019.resources.dll", File.ReadAllText(app & "\Patch\es\FreeRes2019.resources.dll"))
            Assert.Equal("new FreeRes2019.exe", File.ReadAllText(app & "\Patch\FreeRes2019.exe"))
            ' PatchN.cmd holds an xcopy line that copies Patch\es over es.
            Assert.Contains("xcopy Patch\es\*.*  es\*.* /y", File.ReadAllText(app & "\PatchN.cmd"))
        Finally
            G.AppPath = before.AppPath
            MySettings.Default.UpdateUrl = before.UpdateUrl
            ' The server is killed and given up to five seconds to exit before its folder is
            ' deleted recursively.
            server.Kill()
            server.WaitForExit(5000)
            Directory.Delete(site, True)
        End Try
    End Sub

    <Fact>
    Public Sub TheFreeResKeyTimerAndATypedKeyAreSaved()
        Assert.True(p.Form.FreekeyTimer.Enabled)
        ' Typing a key saves FreeResKey at once.
        p.Form.FreekeyTextBox.Text = "ABCD"
        Assert.Equal("ABCD", p.Server.Row("SELECT kevalue FROM configWeb WHERE keyname = 'FreeResKey'"))
        ' With a full bar and a 100 ms interval, the test expects the next tick to replace the
        ' typed key.
        p.Form.FreekeyProgressBar.Value = p.Form.FreekeyProgressBar.Maximum
        p.Form.FreekeyTimer.Interval = 100
        Assert.True(OrderJobsProgram.WaitFor(Function() p.Form.FreekeyTextBox.Text <> "ABCD"))
        ' The interval goes back to 30 s so the key does not keep changing under later tests.
        p.Form.FreekeyTimer.Interval = 30000
        ' The replacing key is saved as well.
        Assert.Equal(p.Form.FreekeyTextBox.Text, p.Server.Row("SELECT kevalue FROM configWeb WHERE keyname = 'FreeResKey'"))
    End Sub

    <Fact>
    Public Sub TheOnScreenKeyboardTypesIntoTheFocusedField()
        ' The program is locked again so that btnLeft8 shows the lock page and its password box.
        G.isAdmin = False
        p.Form.btnLeft8.PerformClick()
        ' btnKeyBoard shows the keyboard in Panel2 of SplitContainerMain; the second press at the
        ' end hides it again for later tests.
        p.Form.btnKeyBoard.PerformClick()
        Assert.False(p.Form.SplitContainerMain.Panel2Collapsed)
        ' The keys type with SendKeys into the active window, which Activate sets here.
        Activate(p.Form)
        p.Form.TextBoxAdminPW.Text = ""
        p.Form.TextBoxAdminPW.Focus()
        ' The keys take no focus, so they are clicked as the mouse does.
        Click(p.Form.UcKeyboard1.ButtonPad_Num1)
        Click(p.Form.UcKeyboard1.ButtonPad_Num2)
        ' The typed characters can arrive after the clicks return, so the test waits for 12.
        Assert.True(OrderJobsProgram.WaitFor(Function() p.Form.TextBoxAdminPW.Text = "12"))
        p.Form.btnKeyBoard.PerformClick()
    End Sub
End Class
