Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO
Imports System.Net
Imports DORVOLIO.EnumsRes
Imports DSAPI
Imports FreeSql
Imports MiniExcelLibs

Partial Public Class FormRes
    Inherits Form

    ''' <summary>
    ''' Downloads the program and its en, es and it resource assemblies into a Patch folder under
    ''' G.AppPath, then writes PatchN.cmd there to copy them over the running install. UseTempPath
    ''' replaces G.AppPath itself with the temp folder for the rest of the process, and in that case
    ''' the script is written but not started.
    ''' </summary>
    Public Shared Sub UpdateOnline(Optional UseTempPath As Boolean = False, Optional ProgressBarDownload As ProgressBar = Nothing)
        If UseTempPath Then
            G.AppPath = My.Computer.FileSystem.SpecialDirectories.Temp
        End If
        ' Each target folder must exist before DownFile opens a FileStream in it, because
        ' FileMode.Create makes the file but not its folder. The en, es and it folders outside
        ' Patch are what the script's xcopy lines copy into.
        If Not My.Computer.FileSystem.DirectoryExists(G.AppPath & "\Patch") Then
            My.Computer.FileSystem.CreateDirectory(G.AppPath & "\Patch")
        End If
        If Not My.Computer.FileSystem.DirectoryExists(G.AppPath & "\Patch\en") Then
            My.Computer.FileSystem.CreateDirectory(G.AppPath & "\Patch\en")
        End If
        If Not My.Computer.FileSystem.DirectoryExists(G.AppPath & "\en") Then
            My.Computer.FileSystem.CreateDirectory(G.AppPath & "\en")
        End If
        If Not My.Computer.FileSystem.DirectoryExists(G.AppPath & "\Patch\es") Then
            My.Computer.FileSystem.CreateDirectory(G.AppPath & "\Patch\es")
        End If
        If Not My.Computer.FileSystem.DirectoryExists(G.AppPath & "\es") Then
            My.Computer.FileSystem.CreateDirectory(G.AppPath & "\es")
        End If
        If Not My.Computer.FileSystem.DirectoryExists(G.AppPath & "\Patch\it") Then
            My.Computer.FileSystem.CreateDirectory(G.AppPath & "\Patch\it")
        End If
        If Not My.Computer.FileSystem.DirectoryExists(G.AppPath & "\it") Then
            My.Computer.FileSystem.CreateDirectory(G.AppPath & "\it")
        End If
        Dim UrlPath As String = My.Settings.UpdateUrl
        Dim fileslist As New List(Of String) From {
            "/FreeRes2019.exe", "/FreeRes2019.exe.config",
            "/en/FreeRes2019.resources.dll", "/es/FreeRes2019.resources.dll", "/it/FreeRes2019.resources.dll"}
        ' Each URL path is also the local path, with slashes turned round. For example,
        ' "/es/FreeRes2019.resources.dll" goes from UrlPath & that path to
        ' G.AppPath\Patch\es\FreeRes2019.resources.dll.
        For Each sFile As String In fileslist
            DownFile(UrlPath & sFile, G.AppPath & "\Patch" & sFile.Replace("/", "\"), ProgressBarDownload)
        Next
        ' The script first switches to its own folder (%~dp0), which is G.AppPath, so the relative
        ' Patch paths resolve there. It kills FreeRes2019.exe so the exe file can be overwritten,
        ' xcopies Patch and each language folder with /y to overwrite without asking, and then
        ' starts the new exe.
        Dim pacthCmdTXT As String = "
@echo off 
cd /d ""%~dp0""
@Taskkill /f /im FreeRes2019.exe
@Taskkill /f /im FreeRes2019.exe
@echo 请稍等片刻  ESPERA PORFAVOR
@tasklist |find 'Patch.exe' >nul 2>nul
xcopy Patch\*.*  *.* /y
xcopy Patch\en\*.*  en\*.* /y
xcopy Patch\es\*.*  es\*.* /y
xcopy Patch\it\*.*  it\*.* /y
@echo 安装完成  Finalizar actulizar
start """" ""FreeRes2019.exe"" "
        ' Encoding.Default writes the script in the system ANSI code page, which is how cmd reads
        ' a .cmd file without a byte order mark.
        My.Computer.FileSystem.WriteAllText(G.AppPath & "\PatchN.cmd", pacthCmdTXT, False, System.Text.Encoding.Default)
        If Not UseTempPath Then
            ' The script's Taskkill ends this very process, so nothing after this call can be
            ' relied on to finish.
            Shell("""" & G.AppPath & "\PatchN.cmd""", AppWinStyle.NormalFocus)
        End If
    End Sub

    ''' <summary>
    ''' Streams one HTTP response into Filename, replacing any existing file, and moves Prog along
    ''' with the bytes written. Exceptions reach the caller, but the Finally block still closes the
    ''' file, the stream and the response.
    ''' </summary>
    Public Shared Sub DownFile(ByVal URL As String, ByVal Filename As String, Optional Prog As ProgressBar = Nothing)
        If Prog IsNot Nothing Then Prog.Visible = True
        Dim MyWebResonse As HttpWebResponse = Nothing
        Dim MyWebContent As Stream = Nothing
        Dim MyStream As Stream = Nothing
        Try
            Dim Myreq As HttpWebRequest = DirectCast(HttpWebRequest.Create(URL), HttpWebRequest)
            MyWebResonse = DirectCast(Myreq.GetResponse(), HttpWebResponse)
            Dim MyFileSize As Long = MyWebResonse.ContentLength
            If Prog IsNot Nothing Then Prog.Maximum = MyFileSize
            MyWebContent = MyWebResonse.GetResponseStream()
            MyStream = New FileStream(Filename, FileMode.Create)
            Dim TotalLen As Long = 0
            Dim ReadCount As Integer
            ' A VB array bound of 1024 gives 1025 bytes, so each Read asks for up to 1025 bytes.
            Dim MyBuffer As Byte() = New Byte(1024) {}
            ReadCount = MyWebContent.Read(MyBuffer, 0, MyBuffer.Length)
            While ReadCount > 0
                TotalLen = ReadCount + TotalLen
                ' DoEvents keeps the form painting and the progress bar moving, because this loop
                ' runs on the caller's thread.
                Application.DoEvents()
                MyStream.Write(MyBuffer, 0, ReadCount)
                If Prog IsNot Nothing Then Prog.Value = TotalLen
                ReadCount = MyWebContent.Read(MyBuffer, 0, MyBuffer.Length)
                Application.DoEvents()
            End While
            MyStream.Close()
            MyWebContent.Close()
        Finally
            If MyStream IsNot Nothing Then MyStream.Close()
            If MyWebContent IsNot Nothing Then MyWebContent.Close()
            If MyWebResonse IsNot Nothing Then MyWebResonse.Close()
        End Try
        If Prog IsNot Nothing Then Prog.Visible = False
    End Sub

    ''' <summary>
    ''' Builds the main screen after the form first appears. It sets layout and timers, then the
    ''' desks and customer groups, admin state, the shared button handlers, and the order page.
    ''' After that it starts the slower page loads, partly on a separate thread and partly as async
    ''' work that is not awaited.
    ''' </summary>
    Private Async Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        log("启动Form_Shown", (Now - starttime).TotalMilliseconds.ToString())
        ' The pay, invoice, ticket preview and line remark panels are shown over the form when needed.
        For Each uc As Control In {UcPay1, UcInvoiceInfo1, UcLog1, UcOrderDetailsRemark1}
            uc.Visible = False
            Controls.Add(uc)
        Next


        ' A one-pixel fixed tab height hides the tab headers, so pages change only through the
        ' left buttons.
        TabControlMain.ItemSize = New Size(0, 1)
        TabControlMain.SizeMode = TabSizeMode.Fixed

        LabelIvaDetalis.Text = ""
        LabelVer.Text = checkVer("")


        ' The order lines column width is configured in unscaled pixels and multiplied by
        ' G.dpirate; the default 240 at a dpirate of 1.25 gives about 300.
        page2_TplOrders.ColumnStyles(0).Width = DORVOLIO.ObjectExtensions.ToInt(service.GetConfigInt(ConfigKey.OrderDetalisListWidth, 240) * G.dpirate)
        page2_L_panel_NumPad.Visible = service.GetConfigBool(ConfigKey.ShowOrderLeftNumPad)
        G.ToolsbarWidth = DORVOLIO.ObjectExtensions.ToInt(page2_TplOrders.ColumnStyles(2).Width)

        SplitContainerMain.SplitterDistance = DORVOLIO.ObjectExtensions.ToInt(service.GetConfigInt(ConfigKey.KeyBoardHeight, 500) * G.dpirate)
        SplitContainerCustomerEdit.SplitterDistance = DORVOLIO.ObjectExtensions.ToInt((175) * G.dpirate)
        ' 178 + 225 = 403 unscaled pixels; the pending orders splitter copies the report splitter
        ' so the two pages line up.
        SplitContainerReport.SplitterDistance = DORVOLIO.ObjectExtensions.ToInt((178 + 225) * G.dpirate)
        SplitContainerOrdersPending.SplitterDistance = SplitContainerReport.SplitterDistance
        GroupBoxDiscount.Top = 0
        GroupBoxDiscount.Left = 0

        ' All three timers stay off while their intervals are set. The table timer is switched on
        ' later only when page 0 is selected.
        TimerRefreshTable.Enabled = False
        TimerChkWebPrint.Enabled = False
        FreekeyTimer.Enabled = False

        ' The intervals come to 7000, 5000 and 30000 ms.
        TimerRefreshTable.Interval = DORVOLIO.ObjectExtensions.ToInt(System.TimeSpan.FromSeconds(7).TotalMilliseconds)
        TimerChkWebPrint.Interval = DORVOLIO.ObjectExtensions.ToInt(System.TimeSpan.FromSeconds(5).TotalMilliseconds)
        FreekeyTimer.Interval = DORVOLIO.ObjectExtensions.ToInt(System.TimeSpan.FromSeconds(30).TotalMilliseconds)
        ' The FreeRes key rotates when the configWeb setting FreekeyTimer is on.
        FreekeyTimer.Enabled = service.GetConfigBool(ConfigKey.FreekeyTimer)
        ' The printers of configWeb into G, so that the first drawer pulse or print after the start finds them.
        service.LazyInit()

        Try
            ' An unknown language name makes CultureInfo throw. That error is ignored, so the UI
            ' keeps the default culture.
            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(S.Language, False)
        Catch ex As Exception

        End Try

        If My.Settings.fullwindow Then
            WindowState = FormWindowState.Maximized
        End If


        VScroll_flpReportDay.Width = DORVOLIO.ObjectExtensions.ToInt(25 * G.dpirate)
        VScroll_flpOrdersMenu.Width = DORVOLIO.ObjectExtensions.ToInt(25 * G.dpirate)
        VScroll_flpCategory.Width = DORVOLIO.ObjectExtensions.ToInt(25 * G.dpirate)
        ' The shared connection G.ConPublic is opened once here, if it is still closed.
        If G.ConPublic.State = ConnectionState.Closed Then G.ConPublic.Open()
        btnLeft1.BackColor = Color.OrangeRed


        Try
            titleOrg = Text
            ' With a SiteName set, the title becomes "SiteName  -  original title". titleOrg keeps
            ' the original title so it can be rebuilt later.
            If Not String.IsNullOrWhiteSpace(service.GetConfig(ConfigKey.SiteName)) Then
                Text = String.Format("{0}  -  {1}", service.GetConfig(ConfigKey.SiteName), titleOrg)
            End If
        Catch ex As Exception
        End Try
        ' The await returns control to the message loop, so the form can paint before the desks
        ' are built.
        Await Task.Delay(100)

        ClassMesas.Desk_init(flpDesk)
        Await ClassCustomerGroup.CustomerGroup_init(flpCusGroup0)
        ' The lambda passed to Task.Run immediately marshals back to the UI thread with Invoke.
        ' The task is not awaited, so Form_Shown goes on before the navigation and group refresh
        ' finish.
        Dim initNavigationTask = Task.Run(Sub()
                              Me.Invoke(Sub()
                                            service.Init导航关系()
                                            ClassCustomerGroup.CustomerGroup_refresh(flpCusGroup0)
                                        End Sub)
                          End Sub)
        log("初始化桌面主线程END", "")
        Try
            Dim sAdminPW = service.GetConfig(ConfigKey.AdminPW)

            ' With no admin password configured, everyone counts as administrator. Otherwise the
            ' password is kept in G.AdminPW and in the password box's Tag. If reading the config
            ' throws, checkAdmin is skipped and the admin buttons keep their designer state.
            If Not String.IsNullOrWhiteSpace(sAdminPW) Then
                G.AdminPW = sAdminPW
                TextBoxAdminPW.Tag = G.AdminPW
            Else
                G.isAdmin = True
            End If
            checkAdmin()
        Catch ex As Exception
        End Try

        TimerRefreshTable.Enabled = False
        TimerChkWebPrint.Enabled = False
        ' Until this flag is set, TabControlMain_SelectedIndexChanged only recolours the left
        ' buttons and skips the page refreshes.
        loadFinish = True


        ' Each AddHandler call adds one more subscription; attaching the same handler twice would
        ' run BtnClick twice per click.
        AddHandler btnPrn.Click, AddressOf BtnClick
        AddHandler btnPrnForce.Click, AddressOf BtnClick
        AddHandler btnReportPrint.Click, AddressOf BtnClick
        AddHandler btnRePrint.Click, AddressOf BtnClick
        AddHandler btnModifyInvoiceDates.Click, AddressOf BtnClick
        AddHandler btnInvoice.Click, AddressOf BtnClick
        AddHandler btnInvoice2.Click, AddressOf BtnClick
        AddHandler btnpreTicket.Click, AddressOf BtnClick
        AddHandler btnpreTicketCook.Click, AddressOf BtnClick
        AddHandler btnpreTicketBar.Click, AddressOf BtnClick
        AddHandler btnCajon.Click, AddressOf BtnClick
        AddHandler btnClean.Click, AddressOf BtnClick

        AddHandler btnCancelDesk.Click, AddressOf BtnClick
        AddHandler btnChgDesk.Click, AddressOf BtnClick

        AddHandler btnOrderDiscount.Click, AddressOf BtnClick
        AddHandler btnPers.Click, AddressOf BtnClick
        AddHandler btnRefesh.Click, AddressOf BtnClick
        AddHandler btnOrderDiscountOK.Click, AddressOf BtnClick
        AddHandler btnOrderDiscountPercentOK.Click, AddressOf BtnClick
        AddHandler btnPersOK.Click, AddressOf BtnClick
        AddHandler btnSaveToHistory.Click, AddressOf BtnClick
        AddHandler LabelOrderID.Click, AddressOf BtnClick

        AddHandler btnTscLabel.Click, AddressOf BtnClick

        AddHandler btnSplitTicket.Click, AddressOf BtnClick
        AddHandler btnToolShow.Click, AddressOf BtnClick
        AddHandler btnToolHide.Click, AddressOf BtnClick

        AddHandler btnPrn.LostFocus, AddressOf BtnLostFocus
        AddHandler btnPrnForce.LostFocus, AddressOf BtnLostFocus
        AddHandler btnCajon.LostFocus, AddressOf BtnLostFocus
        AddHandler btnpreTicket.LostFocus, AddressOf BtnLostFocus
        AddHandler btnpreTicketCook.LostFocus, AddressOf BtnLostFocus
        AddHandler btnpreTicketBar.LostFocus, AddressOf BtnLostFocus
        AddHandler btnClean.LostFocus, AddressOf BtnLostFocus
        AddHandler btnCancelDesk.LostFocus, AddressOf BtnLostFocus
        AddHandler btnChgDesk.LostFocus, AddressOf BtnLostFocus


        AddHandler btnOrderDiscount.LostFocus, AddressOf BtnLostFocus
        AddHandler btnPers.LostFocus, AddressOf BtnLostFocus
        AddHandler btnInvoice.LostFocus, AddressOf BtnLostFocus
        AddHandler btnInvoice2.LostFocus, AddressOf BtnLostFocus
        AddHandler btnRefesh.LostFocus, AddressOf BtnLostFocus
        AddHandler btnTscLabel.LostFocus, AddressOf BtnLostFocus

        AddHandler btnSplitTicket.LostFocus, AddressOf BtnLostFocus

        AddHandler btnToolShow.LostFocus, AddressOf BtnLostFocus
        AddHandler btnToolHide.LostFocus, AddressOf BtnLostFocus

        AddHandler btnPrn.GotFocus, AddressOf BtnGotFocus
        AddHandler btnPrnForce.GotFocus, AddressOf BtnGotFocus
        AddHandler btnCajon.GotFocus, AddressOf BtnGotFocus
        AddHandler btnpreTicket.GotFocus, AddressOf BtnGotFocus
        AddHandler btnpreTicketCook.GotFocus, AddressOf BtnGotFocus
        AddHandler btnpreTicketBar.GotFocus, AddressOf BtnGotFocus
        AddHandler btnClean.GotFocus, AddressOf BtnGotFocus
        AddHandler btnCancelDesk.GotFocus, AddressOf BtnGotFocus
        AddHandler btnChgDesk.GotFocus, AddressOf BtnGotFocus

        AddHandler btnOrderDiscount.GotFocus, AddressOf BtnGotFocus
        AddHandler btnPers.GotFocus, AddressOf BtnGotFocus
        AddHandler btnInvoice.GotFocus, AddressOf BtnGotFocus
        AddHandler btnInvoice2.GotFocus, AddressOf BtnGotFocus
        AddHandler btnRefesh.GotFocus, AddressOf BtnGotFocus
        AddHandler btnTscLabel.GotFocus, AddressOf BtnGotFocus

        AddHandler btnSplitTicket.GotFocus, AddressOf BtnGotFocus

        AddHandler btnToolShow.GotFocus, AddressOf BtnGotFocus
        AddHandler btnToolHide.GotFocus, AddressOf BtnGotFocus
        ClassOrders.initOrderDetalis(page2_L_panel_flpOrderDetalis)
        ClassOrders.initOrdersMenu(flpOrdersMenu)
        If My.Settings.AutoStartPrintServer Then
            打印服务器()
        End If

        ' The menu editor, customer editor, order toolbar and config page load after this delay,
        ' once the desks and order page are in place.
        Await Task.Delay(400)
        init4MenuEdit()
        init5CustomerEdit()
        ' initMain runs on its own thread, but it does all of its control work through Me.Invoke
        ' on the UI thread.
        Dim initMainThread As New Threading.Thread(AddressOf initMain)
        initMainThread.Start()

        ' init6Config and initCloudPrint are Async Sub and are not awaited, so their work
        ' continues after Form_Shown returns, and any exception they throw is not seen here.
        init6Config()
        ClassProduct.initMenuPhoto(False, False)

        LabelDiscountReal.Font = New Font("Verdana", 11)
        LabelOrderID.Font = New Font("Verdana", 11)
        LabelDeskNo.Font = New Font("Verdana", 15)
        initCloudPrint()
        ' The kitchen monitor and the pass monitor open beside the main form when their modules are
        ' enabled; FormRes_FormClosing closes them.
        If service.GetConfigBool("EnableCookMonitorModule") Then FormMonitor1.Show()
        If service.GetConfigBool("EnableTransferModule") Then FormMonitor2.Show()

    End Sub



    ''' <summary>
    ''' Rebuilds the customer group buttons in flpCusGroup0 and logs the milliseconds since
    ''' starttime.
    ''' </summary>
    Public Async Sub init7CusGroup()

        Await ClassCustomerGroup.CustomerGroup_init(flpCusGroup0)
        ClassCustomerGroup.CustomerGroup_refresh(flpCusGroup0)
        log("初始化线程7完成-flpCusGroup0", (Now - starttime).TotalMilliseconds.ToString())
    End Sub

    Public Async Sub initCloudPrint()
        Await service.InitCloudPrintService
    End Sub


    ''' <summary>
    ''' Waits delay milliseconds (400 by default) without blocking, then fills the customer editor
    ''' on the UI thread. It filters by an empty search and the first customer group; when there are
    ''' no groups, the ?. chain passes Nothing as the group.
    ''' </summary>
    Public Async Sub 延时加载初始化编辑客户(Optional delay As Integer = 400)
        Await Task.Delay(delay)
        log($"{Now} 延时加载初始化编辑客户 启动", "")
        Me.Invoke(Sub()
                      ClassMesas.CustomerEditor_Refresh(flpClients, "", ClassCustomerGroup.CustomerGroups?.FirstOrDefault()?.CusGroup)
                      ClassCustomerGroup.CustomerGroupNameEditor_load(flpCusGroup)
                  End Sub)
    End Sub


End Class
