' Event handlers for the main restaurant form: printer tests, language switching, the report and
' order-list panels, database setup, the web print task poller, the rotating access key and
' admin-only screens. Most report buttons flip shared G flags and their own BackColor, then call
' ClassReport.loadReportDay, which reads those flags, so a flag must be set before the reload.
' Settings travel two ways: service.SetConfig or UpdateConfig for shared configuration, and
' My.Settings or S for this machine only. isIdel stops ComboBox1's change event from reloading the
' day report while loadReportDayList is setting its own values.
Imports DORVOLIO.Restaurant
Imports DORVOLIO.Services
Imports DORVOLIO.Models
Imports DORVOLIO.EnumsRes
Imports MiniExcelLibs
Imports System.Windows.Forms
Imports DORVOLIO.Models.Entity

Partial Public Class FormRes
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms

    Private Sub btnPrnBarTest_Click(sender As Object, e As EventArgs) Handles btnPrnBarTest.Click
        ' The in-memory bar printer is set before the test, so this session uses it even when
        ' PrnTest does not store it.
        G.CFG_PrinterBar = cbPrinterBar.Text
        PrnTest(ConfigKey.PrinterBar, cbPrinterBar.Text)
    End Sub

    ''' <summary>Prints the test text on the printer named and, unless UseLocalPrinter, saves it as the
    ''' setting of the key: the test buttons of the receipt, kitchen, bar and invoice printers.</summary>
    Private Sub PrnTest(key As ConfigKey, printer As String)
        ' A failed print is recognised only by an "ERR:" prefix on the returned string; any other
        ' text counts as success.
        Dim strError As String = Printer_ESC_POS.PrintTicketEscpos(printer, strOutputData, Now, Now, True, "SPR-350", 42, 42, False, 0, Nothing, "", False, False, False, False, False, False, 4)
        If strError.StartsWith("ERR:") Then MsgBox(strError, MsgBoxStyle.Exclamation)

        ' With UseLocalPrinter on, the choice stays in memory only and the shared config is left
        ' alone; otherwise it is stored and the config is reloaded so later reads see it.
        If My.Settings.UseLocalPrinter = False Then
            service.SetConfig(key, printer)
            service.loadCfg(True)
        End If
    End Sub

    Private Sub btnPrnInvoiceTest_Click(sender As Object, e As EventArgs) Handles btnPrnInvoiceTest.Click
        ' Same pattern as the bar test: the G value first, then the test print and the optional
        ' save.
        G.CFG_PrinterInvoice = cbPrinterInvoice.Text
        PrnTest(ConfigKey.PrinterInvoice, cbPrinterInvoice.Text)
    End Sub
    Private Sub btnPrnA1A5_Click(sender As Object, e As EventArgs) Handles btnPrnA1.Click, btnPrnA2.Click, btnPrnA3.Click, btnPrnA4.Click, btnPrnA5.Click, btnPrnA0.Click
        Dim printerCombo As ComboBox = CType(ConfigTlp.Controls($"cbPrn{sender.Tag}"), ComboBox)
        Dim strError As String = Printer_ESC_POS.PrintTicketEscpos(printerCombo.Text, strOutputData, Now, Now, True, "SPR-350", 42, 42, False, 0, Nothing, "", False, False, False, False, False, False, 4)
        If strError.StartsWith("ERR:") Then MsgBox(strError, MsgBoxStyle.Exclamation)
        ' Unlike PrnTest, this saves the printer whatever UseLocalPrinter says.
        service.SetConfig($"Printer{sender.Tag}", printerCombo.Text)
        service.loadCfg(True)
    End Sub

    Private Sub chg_lang(ByVal gstrAppCulture As String)
        Dim stopwatch As New Stopwatch()
        stopwatch.Start()
        ' "zh" and "" both end up as the invariant culture, so Chinese is the base resource set
        ' and S.Language stays empty. initPayToolbar then reads the plain btnname column.
        If gstrAppCulture = "zh" Then gstrAppCulture = ""
        System.Threading.Thread.CurrentThread.CurrentUICulture = System.Globalization.CultureInfo.GetCultureInfo(gstrAppCulture)
        S.Language = gstrAppCulture
        S.SaveSettings()
        ' Layout is suspended while ChangeLanguage rewrites the texts and the pay toolbar is
        ' rebuilt, so the form lays out once at ResumeLayout instead of after every control.
        Me.SuspendLayout()
        log($"btnPrn.Size: {btnPrn.Size}", "")
        ClassLanguageHelper.ChangeLanguage(Me, gstrAppCulture)
        log($"btnPrn.Size: {btnPrn.Size}", "")

        initPayToolbar()
        Me.ResumeLayout()

        log($"{Environment.NewLine} 转换耗时:{stopwatch.ElapsedMilliseconds}毫秒 ", "")

        ' The two user controls are switched after the form's own layout resumes; they take the
        ' same culture string, which is "" for Chinese.
        UcPay1.lang(gstrAppCulture)
        UcInvoiceInfo1.lang(gstrAppCulture)

    End Sub

    ''' <summary>The order toolbar after the designer's buttons (flpPayCtrlConut of them): the buttons its settings
    ''' show, the pay modes in the current language and Back2Desk; built at start (initMain) and on a language switch.</summary>
    Private Sub initPayToolbar()
        '删除 
        For i As Integer = flpPay.Controls.Count - 1 To flpPayCtrlConut Step -1
            ' The loop counts down from the last index to flpPayCtrlConut, so the first
            ' flpPayCtrlConut designer buttons are kept and each Remove leaves the lower indexes
            ' valid. With 12 controls and flpPayCtrlConut 8, it removes indexes 11, 10, 9 and 8.
            log($"删除控件: {flpPay.Controls.Item(i).Text}", "")
            flpPay.Controls.Remove(flpPay.Controls.Item(i))
        Next
        log($"btnPrn.Size: {btnPrn.Size}", "")
        btnInvoice2.Visible = service.GetConfigBool(ConfigKey.PrintInvoiceNoSerial2Enable)
        btnTscLabel.Visible = My.Settings.ActiveTscLabel
        btnCalcReport.Visible = service.GetConfigBool(ConfigKey.OrderByPrintGroup)


        log($"btnPrn.Size: {btnPrn.Size}", "")
        ' For a language such as "es" the prefix becomes "case when btnname_es is null then
        ' btnname else btnname_es end as ", and the query then aliases it to btnname. Pay modes
        ' with no translation fall back to the base name. An empty language uses the base column
        ' directly.
        Dim sqlPre As String = If(S.Language = "", "", $"case when btnname_{S.Language} is null then btnname else btnname_{S.Language} end as ")
        ' Each new pay button copies btnPrn's size and margin, so the added buttons match the
        ' designer buttons kept by the loop.
        ClassOrders.initPaymode(flpPay, $"SELECT link,{sqlPre}btnname ,ID,successCode,unsuccessCode,enable,sorting  FROM  paymode", btnPrn.Size, G.colorBtnBagth, G.colorBtn, "test", btnPrn.Margin)
        ' A one-row literal query adds a Back2Desk button labelled 《 after the pay modes, so it is
        ' always the last button in the toolbar.
        ClassOrders.initPaymode(flpPay, "SELECT 'Back2Desk','《'", btnPrn.Size, G.colorBtn, "#000000", "Back2Desk", btnPrn.Margin)
    End Sub
    Private Sub btnCHN_Click(sender As Object, e As EventArgs) Handles btnCHN.Click, btnCHN2.Click
        chg_lang("")
    End Sub

    Private Sub btnES_Click(sender As Object, e As EventArgs) Handles btnES.Click, btnES2.Click
        chg_lang("es")
    End Sub

    Private Sub btnENG_Click(sender As Object, e As EventArgs) Handles btnENG.Click, btnENG2.Click
        chg_lang("en")
    End Sub

    Private Sub btnITA_Click(sender As Object, e As EventArgs) Handles btnITA.Click
        chg_lang("it")
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' loadReportDayList sets isIdel to False while it sets ComboBox1.SelectedIndex, so this
        ' handler does not load the report a second time.
        If Not isIdel Then Exit Sub
        If G.isReportBusy Then Exit Sub

        ClassReport.loadReportDay(flpReportDay, ComboBox1.Text, DateTimePicker1.Value.Date, "")
    End Sub

    Private Sub btnCfgDb_Click(sender As Object, e As EventArgs) Handles btnCfgDb.Click
        Dim password As String
        password = InputBox("PASSWORD", Me.Text)
        ' Any input other than the fixed password, including Cancel, which returns an empty
        ' string, stops here.
        If password <> "<DB_CONFIG_PASSWORD>" Then
            MsgBox("Incorecto.")
            Exit Sub
        End If

        ' My.Settings is saved before the connection test, so edits such as the IP entered through
        ' Label5 are written even if the test then fails.
        My.Settings.Save()


        Try
            ' After a successful test, the connection string is copied to Startup, the schema
            ' update runs and the cached _fsql is cleared. Only then is SiteName read for the
            ' title. Any exception along the way shows the generic connection message.
            FormInit.TestDbConnection()
            Startup.connstr = G.ConnectionString
            ClassUpdateDB.updateDB(False)
            Startup._fsql = Nothing
            Dim sitename As String = service.GetConfigFromkeyname("SiteName")
            Me.Text = $"{sitename}  -  {titleOrg}"

            MsgBox(($"{sitename} - 连接成功，将重启APP应用新的设置！"))

            ' The app restarts so every part picks up the new connection.
            Application.Restart()
        Catch ex As Exception
            MsgBox("请检查数据连接")
        End Try
    End Sub

    Private Sub btnKeyBoard_Click(sender As Object, e As EventArgs) Handles btnKeyBoard.Click
        SplitContainerMain.Panel2Collapsed = Not SplitContainerMain.Panel2Collapsed
    End Sub

    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click
        Try
            ' The value goes into My.Settings only. It is written to disk when My.Settings.Save
            ' runs, as in btnCfgDb_Click.
            My.Settings.colordre = InputBox("数据库IP: .. / dbserver1.example / dbserver2.example", Me.Text, My.Settings.colordre)

        Catch ex As Exception

        End Try
    End Sub

    '解决滚动条和鼠滚动不联动的问题
    Private Sub VScroll_flpReportDay_Scroll(sender As Object, e As ScrollEventArgs) Handles VScroll_flpReportDay.Scroll
        Try
            ' The separate scroll bar drives the panel's own vertical scroll. A value the panel
            ' cannot take throws, and the empty Catch ignores it. The two handlers below do the
            ' same for their panels.
            flpReportDay.VerticalScroll.Value = VScroll_flpReportDay.Value

        Catch ex As Exception

        End Try
    End Sub

    Private Sub VScroll_flpOrdersMenu_Scroll(sender As Object, e As ScrollEventArgs) Handles VScroll_flpOrdersMenu.Scroll
        Try
            flpOrdersMenu.VerticalScroll.Value = VScroll_flpOrdersMenu.Value

        Catch ex As Exception

        End Try


    End Sub

    Private Sub VScroll_flpCategory_Scroll(sender As Object, e As ScrollEventArgs) Handles VScroll_flpCategory.Scroll
        Try
            flpCategory.VerticalScroll.Value = VScroll_flpCategory.Value

        Catch ex As Exception

        End Try
    End Sub
    Private Sub LoadOrderList()
        ' Unlike the toggle in btnOrderListOnlyApp_Click, this always switches the app-only filter
        ' on and history off before loading the orders with status 服务中.
        G.isOrderListOnlyApp = True
        btnOrderListOnlyApp.BackColor = Color.OrangeRed

        G.isReportHistory = False
        btnReportHistory.BackColor = Color.DarkGray

        ClassReport.loadReportDay(flpOrderList, "服务中", Nothing, "")
        btnHistoryByDay.BackColor = Color.DarkGray
        btnHistoryByDay.Visible = False
    End Sub

    Private Sub btnOrderListOnlyApp_Click(sender As Object, e As EventArgs) Handles btnOrderListOnlyApp.Click
        ' Month, history and by-day flags are cleared first, so only the app-only flag can change
        ' what loadReportDay shows.
        G.isReportMounth = False

        G.isReportHistory = False

        G.isReportHistoryByDay = False

        If G.isOrderListOnlyApp Then
            G.isOrderListOnlyApp = False
            btnOrderListOnlyApp.BackColor = Color.DarkGray
        Else
            G.isOrderListOnlyApp = True
            btnOrderListOnlyApp.BackColor = Color.OrangeRed
        End If
        ClassReport.loadReportDay(flpOrderList, "服务中", Nothing, "")
    End Sub

    Private Sub btnOrderListOnPending_Click(sender As Object, e As EventArgs) Handles btnOrderListOnPending.Click
        G.isReportMounth = False
        G.isReportHistory = False
        G.isReportHistoryByDay = False
        G.isOrderListOnlyApp = False
        btnOrderListOnlyApp.BackColor = Color.DarkGray
        ' The status text carries a second status: the quote and OR turn the filter into 服务中 or
        ' 结账中 once it sits inside loadReportDay's N'…' literal, so open and paying orders both
        ' appear.
        ClassReport.loadReportDay(flpOrderList, "服务中' or [Status]=N'结账中", Nothing, "")
    End Sub

    Private Sub loadReportDayList()
        isIdel = False
        G.isOrderListOnlyApp = False
        btnOrderListOnlyApp.BackColor = Color.DarkGray

        G.isReportHistory = False
        btnReportHistory.BackColor = Color.DarkGray

        G.isReportHistoryByDay = False
        btnHistoryByDay.BackColor = Color.DarkGray
        btnHistoryByDay.Visible = False
        ' With ReportDelay5h on, the business day runs until 05:00. At 03:00 on the 10th the
        ' picker shows the 9th, and at 06:00 it shows the 10th.
        If Now.Hour < 5 AndAlso service.GetConfigBool(ConfigKey.ReportDelay5h) Then
            DateTimePicker1.Value = Now.Date.AddDays(-1)
        Else
            DateTimePicker1.Value = Now
        End If

        ' Setting the index raises SelectedIndexChanged, which isIdel = False suppresses. The
        ' report is then loaded once below, and isIdel is only set back afterwards.
        ComboBox1.SelectedIndex = 0

        ClassReport.loadReportDay(flpReportDay, ComboBox1.Text, DateTimePicker1.Value.Date, "")
        isIdel = True
    End Sub


    Private Sub btnReportHistory_Click(sender As Object, e As EventArgs) Handles btnReportHistory.Click
        '历史流水
        If G.isReportHistory Then
            G.isReportHistory = False
            btnReportHistory.BackColor = Color.DarkGray

            G.isReportMounth = False

            G.isReportHistoryByDay = False
            btnHistoryByDay.Visible = False
            btnHistoryByDay.BackColor = Color.DarkGray
        Else
            G.isReportHistory = True
            btnReportHistory.BackColor = Color.OrangeRed

            G.isReportMounth = True
            btnReportMouth.BackColor = Color.OrangeRed

            G.isReportHistoryByDay = True
            btnHistoryByDay.BackColor = Color.OrangeRed
            btnHistoryByDay.Visible = True
        End If

        ClassReport.loadReportDay(flpReportDay, ComboBox1.Text, DateTimePicker1.Value.Date, "")

    End Sub

    Private Sub btnReportMouth_Click(sender As Object, e As EventArgs) Handles btnReportMouth.Click
        ' Each of these toggles flips one G flag and its button colour, then reloads with the
        ' current combo and date, so the flags combine with the others already set.
        If G.isReportMounth Then
            G.isReportMounth = False
            btnReportMouth.BackColor = Color.DarkGray
        Else
            G.isReportMounth = True
            btnReportMouth.BackColor = Color.OrangeRed
        End If

        ClassReport.loadReportDay(flpReportDay, ComboBox1.Text, DateTimePicker1.Value.Date, "")
    End Sub

    Private Sub btnHistoryByDay_Click(sender As Object, e As EventArgs) Handles btnHistoryByDay.Click

        If G.isReportHistoryByDay Then
            G.isReportHistoryByDay = False
            btnHistoryByDay.BackColor = Color.DarkGray
        Else
            G.isReportHistoryByDay = True
            btnHistoryByDay.BackColor = Color.OrangeRed
        End If
        ClassReport.loadReportDay(flpReportDay, ComboBox1.Text, DateTimePicker1.Value.Date, "")
    End Sub

    Private Sub btnLogin_Click(sender As Object, e As EventArgs) Handles btnLogin.Click
        ' Tab 7 opens only on a matching password, but checkAdmin runs either way so the UI
        ' reflects the current G.isAdmin.
        If TextBoxAdminPW.Text = G.AdminPW Then
            G.isAdmin = True
            SplitContainerMain.Panel2Collapsed = True
            TabControlMain.SelectedIndex = 7
        End If
        checkAdmin()
    End Sub
    Private Sub TextBoxAdminPW_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxAdminPW.KeyDown
        If e.KeyCode = Keys.Enter Then btnLogin.PerformClick()
    End Sub

    Private Sub Label6_Click(sender As Object, e As EventArgs) Handles Label6.Click
        Try
            ' The input is passed to checkVer and its result is shown; the app then restarts. Any
            ' exception, including one from checkVer, is ignored and no restart happens.
            Dialog1.LabelInfo.Text = "已经升级到" + checkVer(InputBox(""))
            Dialog1.ShowDialog()
            Dialog1.Dispose()

            Application.Restart()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnCajon2_Click(sender As Object, e As EventArgs) Handles btnCajon2.Click

        ' The drawer pulse goes to the main receipt printer G.CFG_Printer and only when
        ' PrintCajonEnable2 is on.
        If service.GetConfigBool(ConfigKey.PrintCajonEnable2) Then Printer_ESC_POS.Prn_pulse(G.CFG_Printer)
    End Sub

    Private Sub btnNewToken_Click(sender As Object, e As EventArgs) Handles btnNewToken.Click
        ' A new 9-character token goes only to the clipboard and the dialog; nothing here stores
        ' it.
        Dim newPW = RandomPassword(9)

        My.Computer.Clipboard.SetText(newPW)

        Dialog1.LabelInfo.Text = $"新TOKEN【{newPW}】已经复制到剪贴板。"
        Dialog1.ShowDialog()
        Dialog1.Dispose()

    End Sub

    Private Sub ButtonSyncPhoto_Click(sender As Object, e As EventArgs) Handles ButtonSyncPhoto.Click
        Dim choice = MsgBox("按[确定]同步图片" & Environment.NewLine & Environment.NewLine & "按[否]强制上传本地图片替换数据库图片" & Environment.NewLine & Environment.NewLine & "按[取消]只下载图片", MsgBoxStyle.YesNoCancel, "同步图片")

        ' Yes syncs normally, No forces local photos over the database, and Cancel or closing the
        ' box only downloads. This maps to initMenuPhoto's flags (True, False), (True, True) and
        ' (False, False).
        If choice = MsgBoxResult.Yes Then
            ClassProduct.initMenuPhoto(True, False)
        ElseIf choice = MsgBoxResult.No Then
            ClassProduct.initMenuPhoto(True, True)
        Else
            ClassProduct.initMenuPhoto(False, False)
        End If
    End Sub
    Sub initII1()
        ' The same two sync modes as the Yes and No choices above, with the time since starttime
        ' logged in milliseconds.
        ClassProduct.initMenuPhoto(True, False)
        log("初始化线程II-1完成-syncMenuPhoto", (Now - starttime).TotalMilliseconds.ToString)
    End Sub
    Sub initII2()
        ClassProduct.initMenuPhoto(True, True)
        log("初始化线程II-2完成-syncMenuPhoto", (Now - starttime).TotalMilliseconds.ToString)
    End Sub
    Private Sub LabelVer_Click(sender As Object, e As EventArgs) Handles LabelVer.Click
        LabelVer.Text = checkVer("")
    End Sub

    Private Sub TimerChkWebPrint_Tick(sender As Object, e As EventArgs) Handles TimerChkWebPrint.Tick
        ' The timer is off while the queue is processed, so a slow task list cannot start another
        ' tick; it is turned back on only after every task is done. The menu item's colour swaps
        ' each tick as a sign the poller is running.
        TimerChkWebPrint.Enabled = False
        If 打印服务器ToolStripMenuItem.BackColor = Button打印服务器_BackColor Then
            打印服务器ToolStripMenuItem.BackColor = Color.Green
        Else
            打印服务器ToolStripMenuItem.BackColor = Button打印服务器_BackColor
        End If
        Dim lst = service.GetTaskList
        For Each queuedTask In lst
            ' Each task string is split on "=" and the pieces go to selectWebFun. The task is then
            ' marked "done" so the next GetTaskList does not return it again.
            Dim taskParts() As String = queuedTask.Task.Split("="c)
            selectWebFun(taskParts)
            service.UpdateTaskList(queuedTask.ID, "done")
        Next
        TimerChkWebPrint.Enabled = True

    End Sub


    Private Sub Button打印服务器_Click(sender As Object, e As EventArgs) Handles 打印服务器ToolStripMenuItem.Click
        打印服务器()
    End Sub
    Private Sub 打印服务器()
        ' The poller is switched only through the timer's Enabled flag; the status label shows 停止
        ' when stopped and 启动 when started.
        If TimerChkWebPrint.Enabled Then
            TimerChkWebPrint.Enabled = False
            ToolStrip服务状态.Text = "停止"
        Else
            TimerChkWebPrint.Enabled = True
            ToolStrip服务状态.Text = "启动"
        End If
    End Sub

    Private Sub btnCalcReport_Click(sender As Object, e As EventArgs) Handles btnCalcReport.Click
        MsgBox(sender.Text)
    End Sub
    Private Sub FormRes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        FormMonitor1.Close()
        FormMonitor2.Close()
    End Sub

    Private Sub FreekeyTimer_Tick(sender As Object, e As EventArgs) Handles FreekeyTimer.Tick
        Try
            ' The bar advances one step per tick. On the tick after it reaches Maximum, a new
            ' 4-character upper-case key is made and the bar restarts, so with Maximum 100 a key
            ' lasts 101 ticks. Setting the text raises TextChanged, which stores the key.
            If FreekeyProgressBar.Value = FreekeyProgressBar.Maximum Then
                FreekeyTextBox.Text = RandomPassword(4).ToUpper
                FreekeyProgressBar.Value = 0
            Else
                FreekeyProgressBar.Value += 1

            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub FreekeyTextBox_TextChanged(sender As Object, e As EventArgs) Handles FreekeyTextBox.TextChanged
        ' Every change to the text is written to FreeResKey, including the timer's changes and any
        ' typing.
        service.UpdateConfig("FreeResKey", FreekeyTextBox.Text)
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        FormTSC.Show()
    End Sub

    Private Sub btnDelTaskList_Click(sender As Object, e As EventArgs) Handles btnDelTaskList.Click
        ' Nothing is deleted unless the user answers Yes.
        If MsgBox("清除吗?", vbYesNo, "询问") = vbYes Then
            service.DeleteAllTaskList()
        End If
    End Sub

    Private Sub btnTopOrder_Click(sender As Object, e As EventArgs) Handles btnTopOrder.Click, btnOrderTop.Click
        ' Only an admin reaches tab 9; the ranking report is then loaded into FlowLayoutPanel1
        ' through ReportDIY, which the report buttons below share.
        If G.isAdmin Then
            TabControlMain.SelectedIndex = 9
            ReportDIY(ReportType.销售排行榜)
        End If
    End Sub

    Public Sub ReportDIY(reporttype As ReportType)
        ClassReport.loadReportDIY(FlowLayoutPanel1, reporttype)
    End Sub
    Private Sub btn销售排行_Click(sender As Object, e As EventArgs) Handles btn销售排行.Click
        ReportDIY(ReportType.销售排行榜)
    End Sub


    Private Sub btn销售排行类别_Click(sender As Object, e As EventArgs) Handles btn销售排行类别.Click
        ReportDIY(ReportType.销售排行按类别)
    End Sub

    Private Sub btn类别销售排行_Click(sender As Object, e As EventArgs) Handles btn类别销售排行.Click
        ReportDIY(ReportType.类别销售排行)
    End Sub

    Private Sub Label8_Click(sender As Object, e As EventArgs) Handles Label8.Click
        MsgBox($"打印机字符串后可跟{vbNewLine}9100:24,代表使用9100端口,每行24个字符.{vbNewLine}或者单独:24,代表每行24个字符.")
    End Sub

    Private Sub btn导出_Click(sender As Object, e As EventArgs) Handles btn导出.Click
        ClassReport.ExportReportDIY()
    End Sub

    Private Sub btnReportExcel_Click(sender As Object, e As EventArgs) Handles btnReportExcel.Click
        ClassReport.ExportReport()
    End Sub

    Private Sub btnImportDatas_Click(sender As Object, e As EventArgs) Handles btnImportDatas.Click
        ' Non-admins get no response at all from this button.
        If Not G.isAdmin Then Exit Sub
        FormImportDatas.Show()
    End Sub

    Private Sub btnMenuList_Click(sender As Object, e As EventArgs) Handles btnMenuList.Click
        If Not G.isAdmin Then Exit Sub
        FormMenuList.Show()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' This is the standard designer pattern: components is disposed only on an explicit
            ' Dispose, and the base form is always disposed through the Finally block.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
