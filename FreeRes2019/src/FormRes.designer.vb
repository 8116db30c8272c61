Partial Class FormRes
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRes))
        Me.SplitContainerMain = New System.Windows.Forms.SplitContainer()
        Me.TabControlMain = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.flpCusGroup0 = New System.Windows.Forms.FlowLayoutPanel()
        Me.flpDesk = New System.Windows.Forms.FlowLayoutPanel()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.page2_TplOrders = New System.Windows.Forms.TableLayoutPanel()
        Me.page2_R_PanelOrderRight = New System.Windows.Forms.Panel()
        Me.GroupBoxDiscount = New System.Windows.Forms.GroupBox()
        Me.btnOrderDiscountPercentOK = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.NumericUpDownDiscountPercent = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownDiscount = New System.Windows.Forms.NumericUpDown()
        Me.btnOrderDiscountOK = New System.Windows.Forms.Button()
        Me.LabelPersTitle = New System.Windows.Forms.Label()
        Me.btnPersOK = New System.Windows.Forms.Button()
        Me.NumericUpDownPers = New System.Windows.Forms.NumericUpDown()
        Me.LabelDiscountReal = New System.Windows.Forms.Label()
        Me.LabelDiscount = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.flpPay = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnToolShow = New System.Windows.Forms.Button()
        Me.btnPrn = New System.Windows.Forms.Button()
        Me.btnPrnForce = New System.Windows.Forms.Button()
        Me.btnInvoice = New System.Windows.Forms.Button()
        Me.btnCajon = New System.Windows.Forms.Button()
        Me.btnOrderDiscount = New System.Windows.Forms.Button()
        Me.btnInvoice2 = New System.Windows.Forms.Button()
        Me.btnpreTicket = New System.Windows.Forms.Button()
        Me.btnpreTicketCook = New System.Windows.Forms.Button()
        Me.btnpreTicketBar = New System.Windows.Forms.Button()
        Me.btnClean = New System.Windows.Forms.Button()
        Me.btnCancelDesk = New System.Windows.Forms.Button()
        Me.btnChgDesk = New System.Windows.Forms.Button()
        Me.btnPers = New System.Windows.Forms.Button()
        Me.btnRefesh = New System.Windows.Forms.Button()
        Me.btnCalcReport = New System.Windows.Forms.Button()
        Me.btnTscLabel = New System.Windows.Forms.Button()
        Me.btnSplitTicket = New System.Windows.Forms.Button()
        Me.btnToolHide = New System.Windows.Forms.Button()
        Me.LabelOrderID = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelDeskNo = New System.Windows.Forms.Label()
        Me.LabelTotal = New System.Windows.Forms.Label()
        Me.LabelDesk = New System.Windows.Forms.Label()
        Me.LabelPers = New System.Windows.Forms.Label()
        Me.page2_C_SplitContainerOrdersMenu = New System.Windows.Forms.SplitContainer()
        Me.VScroll_flpCategory = New System.Windows.Forms.VScrollBar()
        Me.flpCategory = New System.Windows.Forms.FlowLayoutPanel()
        Me.VScroll_flpOrdersMenu = New System.Windows.Forms.VScrollBar()
        Me.flpOrdersMenu = New System.Windows.Forms.FlowLayoutPanel()
        Me.page2_L_Panel = New System.Windows.Forms.Panel()
        Me.page2_L_panel_flpOrderDetalis = New System.Windows.Forms.FlowLayoutPanel()
        Me.page2_L_panel_NumPad = New FreeRes2019.UcOrderNumPad()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.tblMenuEdit = New System.Windows.Forms.TableLayoutPanel()
        Me.flpMenuEdit = New System.Windows.Forms.FlowLayoutPanel()
        Me.flpCategoryEdit = New System.Windows.Forms.FlowLayoutPanel()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.btnOrderListOnPending = New System.Windows.Forms.Button()
        Me.btnOrderListOnlyApp = New System.Windows.Forms.Button()
        Me.SplitContainerOrdersPending = New System.Windows.Forms.SplitContainer()
        Me.flpOrderList = New System.Windows.Forms.FlowLayoutPanel()
        Me.flpOrderListDetalis = New System.Windows.Forms.FlowLayoutPanel()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.SplitContainerCustomerEdit = New System.Windows.Forms.SplitContainer()
        Me.flpCusGroup = New System.Windows.Forms.FlowLayoutPanel()
        Me.flpClients = New System.Windows.Forms.FlowLayoutPanel()
        Me.LabelTitle = New System.Windows.Forms.Label()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.btnHideDate = New System.Windows.Forms.Button()
        Me.SplitContainerReport = New System.Windows.Forms.SplitContainer()
        Me.VScroll_flpReportDay = New System.Windows.Forms.VScrollBar()
        Me.flpReportDay = New System.Windows.Forms.FlowLayoutPanel()
        Me.flpReportDayDetalis = New System.Windows.Forms.FlowLayoutPanel()
        Me.LabelIvaDetalis = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.btnReportPrint = New System.Windows.Forms.Button()
        Me.btnReportHistory = New System.Windows.Forms.Button()
        Me.btnReportMouth = New System.Windows.Forms.Button()
        Me.btnHistoryByDay = New System.Windows.Forms.Button()
        Me.btnRePrint = New System.Windows.Forms.Button()
        Me.btnModifyInvoiceDates = New System.Windows.Forms.Button()
        Me.btnOrderTop = New System.Windows.Forms.Button()
        Me.btnSaveToHistory = New System.Windows.Forms.Button()
        Me.btnReportExcel = New System.Windows.Forms.Button()
        Me.DataGridViewSum = New System.Windows.Forms.DataGridView()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnCajon2 = New System.Windows.Forms.Button()
        Me.btnNewToken = New System.Windows.Forms.Button()
        Me.ButtonSyncPhoto = New System.Windows.Forms.Button()
        Me.打印服务器ToolStripMenuItem = New System.Windows.Forms.Button()
        Me.PanelPrinterServerStatus = New System.Windows.Forms.Panel()
        Me.自动启动打印服务器ToolStripMenuItem = New System.Windows.Forms.CheckBox()
        Me.ToolStrip服务状态 = New System.Windows.Forms.Label()
        Me.btnCHN2 = New System.Windows.Forms.Button()
        Me.btnES2 = New System.Windows.Forms.Button()
        Me.btnENG2 = New System.Windows.Forms.Button()
        Me.btnDelTaskList = New System.Windows.Forms.Button()
        Me.btnTopOrder = New System.Windows.Forms.Button()
        Me.btnUsers = New System.Windows.Forms.Button()
        Me.btnFace2faceVerification = New System.Windows.Forms.Button()
        Me.btnImportDatas = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.FreekeyProgressBar = New System.Windows.Forms.ProgressBar()
        Me.FreekeyTextBox = New System.Windows.Forms.TextBox()
        Me.FreekeyLabel = New System.Windows.Forms.Label()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.ConfigTlp = New System.Windows.Forms.TableLayoutPanel()
        Me.CfgMiniFace = New System.Windows.Forms.NumericUpDown()
        Me.btnPrnA5 = New System.Windows.Forms.Button()
        Me.cbPrnA5 = New System.Windows.Forms.ComboBox()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label界面语言 = New System.Windows.Forms.Label()
        Me.btnITA = New System.Windows.Forms.Button()
        Me.btnCHN = New System.Windows.Forms.Button()
        Me.btnES = New System.Windows.Forms.Button()
        Me.btnENG = New System.Windows.Forms.Button()
        Me.Label功能选项 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnPrnTest = New System.Windows.Forms.Button()
        Me.btnPrnCookTest = New System.Windows.Forms.Button()
        Me.btnPrnCookIITest = New System.Windows.Forms.Button()
        Me.btnPrnBarTest = New System.Windows.Forms.Button()
        Me.btnPrnInvoiceTest = New System.Windows.Forms.Button()
        Me.LabelNowVer = New System.Windows.Forms.Label()
        Me.ProgressBarDownload = New System.Windows.Forms.ProgressBar()
        Me.LabelVer = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DbName = New System.Windows.Forms.TextBox()
        Me.btnCfgDb = New System.Windows.Forms.Button()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.PrinterDirectPrint = New System.Windows.Forms.ComboBox()
        Me.cbPrinterCook = New System.Windows.Forms.ComboBox()
        Me.cbPrinterCookII = New System.Windows.Forms.ComboBox()
        Me.cbPrinterBar = New System.Windows.Forms.ComboBox()
        Me.cbPrinterInvoice = New System.Windows.Forms.ComboBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.cbPrnA1 = New System.Windows.Forms.ComboBox()
        Me.btnPrnA1 = New System.Windows.Forms.Button()
        Me.btnPrnA2 = New System.Windows.Forms.Button()
        Me.cbPrnA2 = New System.Windows.Forms.ComboBox()
        Me.cbPrnA3 = New System.Windows.Forms.ComboBox()
        Me.btnPrnA3 = New System.Windows.Forms.Button()
        Me.cbPrnA4 = New System.Windows.Forms.ComboBox()
        Me.btnPrnA4 = New System.Windows.Forms.Button()
        Me.cbPrnA0 = New System.Windows.Forms.ComboBox()
        Me.btnPrnA0 = New System.Windows.Forms.Button()
        Me.flpConfig = New System.Windows.Forms.FlowLayoutPanel()
        Me.UcSerchConfig = New FreeRes2019.UcSearch()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.LockTlp = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBoxAdminPW = New System.Windows.Forms.TextBox()
        Me.btnLogin = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.TabPage10_Down_SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TabPage10_Top_FlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.btn销售排行 = New System.Windows.Forms.Button()
        Me.btn销售排行类别 = New System.Windows.Forms.Button()
        Me.btn类别销售排行 = New System.Windows.Forms.Button()
        Me.btn导出 = New System.Windows.Forms.Button()
        Me.UcKeyboard1 = New FreeRes2019.UcKeyboard()
        Me.TimerRefreshTable = New System.Windows.Forms.Timer(Me.components)
        Me.tplLeft = New System.Windows.Forms.TableLayoutPanel()
        Me.btnKeyBoard = New System.Windows.Forms.Button()
        Me.btnLeft8 = New System.Windows.Forms.Button()
        Me.btnLeft7 = New System.Windows.Forms.Button()
        Me.btnLeft6 = New System.Windows.Forms.Button()
        Me.btnLeft5 = New System.Windows.Forms.Button()
        Me.btnLeft4 = New System.Windows.Forms.Button()
        Me.btnLeft3 = New System.Windows.Forms.Button()
        Me.btnLeft2 = New System.Windows.Forms.Button()
        Me.btnLeft1 = New System.Windows.Forms.Button()
        Me.TimerChkWebPrint = New System.Windows.Forms.Timer(Me.components)
        Me.FreekeyTimer = New System.Windows.Forms.Timer(Me.components)
        Me.btnMenuList = New System.Windows.Forms.Button()
        Me.btnTicketBaiReport = New System.Windows.Forms.Button()
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerMain.Panel1.SuspendLayout()
        Me.SplitContainerMain.Panel2.SuspendLayout()
        Me.SplitContainerMain.SuspendLayout()
        Me.TabControlMain.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.page2_TplOrders.SuspendLayout()
        Me.page2_R_PanelOrderRight.SuspendLayout()
        Me.GroupBoxDiscount.SuspendLayout()
        CType(Me.NumericUpDownDiscountPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownDiscount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownPers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.flpPay.SuspendLayout()
        CType(Me.page2_C_SplitContainerOrdersMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.page2_C_SplitContainerOrdersMenu.Panel1.SuspendLayout()
        Me.page2_C_SplitContainerOrdersMenu.Panel2.SuspendLayout()
        Me.page2_C_SplitContainerOrdersMenu.SuspendLayout()
        Me.page2_L_Panel.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.tblMenuEdit.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.SplitContainerOrdersPending, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerOrdersPending.Panel1.SuspendLayout()
        Me.SplitContainerOrdersPending.Panel2.SuspendLayout()
        Me.SplitContainerOrdersPending.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        CType(Me.SplitContainerCustomerEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerCustomerEdit.Panel1.SuspendLayout()
        Me.SplitContainerCustomerEdit.Panel2.SuspendLayout()
        Me.SplitContainerCustomerEdit.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        CType(Me.SplitContainerReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerReport.Panel1.SuspendLayout()
        Me.SplitContainerReport.Panel2.SuspendLayout()
        Me.SplitContainerReport.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        CType(Me.DataGridViewSum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage7.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.PanelPrinterServerStatus.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.ConfigTlp.SuspendLayout()
        CType(Me.CfgMiniFace, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage9.SuspendLayout()
        Me.LockTlp.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        CType(Me.TabPage10_Down_SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage10_Down_SplitContainer1.Panel1.SuspendLayout()
        Me.TabPage10_Down_SplitContainer1.SuspendLayout()
        Me.TabPage10_Top_FlowLayoutPanel.SuspendLayout()
        Me.tplLeft.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerMain
        '
        resources.ApplyResources(Me.SplitContainerMain, "SplitContainerMain")
        Me.SplitContainerMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerMain.Name = "SplitContainerMain"
        '
        'SplitContainerMain.Panel1
        '
        Me.SplitContainerMain.Panel1.Controls.Add(Me.TabControlMain)
        '
        'SplitContainerMain.Panel2
        '
        Me.SplitContainerMain.Panel2.Controls.Add(Me.UcKeyboard1)
        Me.SplitContainerMain.Panel2Collapsed = True
        '
        'TabControlMain
        '
        resources.ApplyResources(Me.TabControlMain, "TabControlMain")
        Me.TabControlMain.Controls.Add(Me.TabPage1)
        Me.TabControlMain.Controls.Add(Me.TabPage2)
        Me.TabControlMain.Controls.Add(Me.TabPage3)
        Me.TabControlMain.Controls.Add(Me.TabPage4)
        Me.TabControlMain.Controls.Add(Me.TabPage5)
        Me.TabControlMain.Controls.Add(Me.TabPage6)
        Me.TabControlMain.Controls.Add(Me.TabPage7)
        Me.TabControlMain.Controls.Add(Me.TabPage8)
        Me.TabControlMain.Controls.Add(Me.TabPage9)
        Me.TabControlMain.Controls.Add(Me.TabPage10)
        Me.TabControlMain.Multiline = True
        Me.TabControlMain.Name = "TabControlMain"
        Me.TabControlMain.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.flpCusGroup0)
        Me.TabPage1.Controls.Add(Me.flpDesk)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'flpCusGroup0
        '
        resources.ApplyResources(Me.flpCusGroup0, "flpCusGroup0")
        Me.flpCusGroup0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.flpCusGroup0.Name = "flpCusGroup0"
        '
        'flpDesk
        '
        resources.ApplyResources(Me.flpDesk, "flpDesk")
        Me.flpDesk.BackColor = System.Drawing.Color.White
        Me.flpDesk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.flpDesk.Name = "flpDesk"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.page2_TplOrders)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'page2_TplOrders
        '
        resources.ApplyResources(Me.page2_TplOrders, "page2_TplOrders")
        Me.page2_TplOrders.Controls.Add(Me.page2_R_PanelOrderRight, 2, 0)
        Me.page2_TplOrders.Controls.Add(Me.page2_C_SplitContainerOrdersMenu, 1, 0)
        Me.page2_TplOrders.Controls.Add(Me.page2_L_Panel, 0, 0)
        Me.page2_TplOrders.Name = "page2_TplOrders"
        '
        'page2_R_PanelOrderRight
        '
        Me.page2_R_PanelOrderRight.Controls.Add(Me.GroupBoxDiscount)
        Me.page2_R_PanelOrderRight.Controls.Add(Me.LabelPersTitle)
        Me.page2_R_PanelOrderRight.Controls.Add(Me.btnPersOK)
        Me.page2_R_PanelOrderRight.Controls.Add(Me.NumericUpDownPers)
        Me.page2_R_PanelOrderRight.Controls.Add(Me.LabelDiscountReal)
        Me.page2_R_PanelOrderRight.Controls.Add(Me.LabelDiscount)
        Me.page2_R_PanelOrderRight.Controls.Add(Me.Label4)
        Me.page2_R_PanelOrderRight.Controls.Add(Me.flpPay)
        Me.page2_R_PanelOrderRight.Controls.Add(Me.LabelOrderID)
        Me.page2_R_PanelOrderRight.Controls.Add(Me.Label1)
        Me.page2_R_PanelOrderRight.Controls.Add(Me.LabelDeskNo)
        Me.page2_R_PanelOrderRight.Controls.Add(Me.LabelTotal)
        Me.page2_R_PanelOrderRight.Controls.Add(Me.LabelDesk)
        Me.page2_R_PanelOrderRight.Controls.Add(Me.LabelPers)
        resources.ApplyResources(Me.page2_R_PanelOrderRight, "page2_R_PanelOrderRight")
        Me.page2_R_PanelOrderRight.Name = "page2_R_PanelOrderRight"
        '
        'GroupBoxDiscount
        '
        resources.ApplyResources(Me.GroupBoxDiscount, "GroupBoxDiscount")
        Me.GroupBoxDiscount.BackColor = System.Drawing.Color.OrangeRed
        Me.GroupBoxDiscount.Controls.Add(Me.btnOrderDiscountPercentOK)
        Me.GroupBoxDiscount.Controls.Add(Me.Label7)
        Me.GroupBoxDiscount.Controls.Add(Me.NumericUpDownDiscountPercent)
        Me.GroupBoxDiscount.Controls.Add(Me.NumericUpDownDiscount)
        Me.GroupBoxDiscount.Controls.Add(Me.btnOrderDiscountOK)
        Me.GroupBoxDiscount.ForeColor = System.Drawing.Color.White
        Me.GroupBoxDiscount.Name = "GroupBoxDiscount"
        Me.GroupBoxDiscount.TabStop = False
        '
        'btnOrderDiscountPercentOK
        '
        Me.btnOrderDiscountPercentOK.BackColor = System.Drawing.Color.OrangeRed
        resources.ApplyResources(Me.btnOrderDiscountPercentOK, "btnOrderDiscountPercentOK")
        Me.btnOrderDiscountPercentOK.ForeColor = System.Drawing.Color.White
        Me.btnOrderDiscountPercentOK.Name = "btnOrderDiscountPercentOK"
        Me.btnOrderDiscountPercentOK.Tag = "OrderDiscountPercentOK"
        Me.btnOrderDiscountPercentOK.UseVisualStyleBackColor = False
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'NumericUpDownDiscountPercent
        '
        Me.NumericUpDownDiscountPercent.DecimalPlaces = 2
        resources.ApplyResources(Me.NumericUpDownDiscountPercent, "NumericUpDownDiscountPercent")
        Me.NumericUpDownDiscountPercent.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDownDiscountPercent.Name = "NumericUpDownDiscountPercent"
        '
        'NumericUpDownDiscount
        '
        Me.NumericUpDownDiscount.DecimalPlaces = 2
        resources.ApplyResources(Me.NumericUpDownDiscount, "NumericUpDownDiscount")
        Me.NumericUpDownDiscount.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDownDiscount.Name = "NumericUpDownDiscount"
        '
        'btnOrderDiscountOK
        '
        Me.btnOrderDiscountOK.BackColor = System.Drawing.Color.OrangeRed
        resources.ApplyResources(Me.btnOrderDiscountOK, "btnOrderDiscountOK")
        Me.btnOrderDiscountOK.ForeColor = System.Drawing.Color.White
        Me.btnOrderDiscountOK.Name = "btnOrderDiscountOK"
        Me.btnOrderDiscountOK.Tag = "OrderDiscountOK"
        Me.btnOrderDiscountOK.UseVisualStyleBackColor = False
        '
        'LabelPersTitle
        '
        resources.ApplyResources(Me.LabelPersTitle, "LabelPersTitle")
        Me.LabelPersTitle.Name = "LabelPersTitle"
        '
        'btnPersOK
        '
        Me.btnPersOK.BackColor = System.Drawing.Color.OrangeRed
        resources.ApplyResources(Me.btnPersOK, "btnPersOK")
        Me.btnPersOK.ForeColor = System.Drawing.Color.White
        Me.btnPersOK.Name = "btnPersOK"
        Me.btnPersOK.Tag = "PersOK"
        Me.btnPersOK.UseVisualStyleBackColor = False
        '
        'NumericUpDownPers
        '
        resources.ApplyResources(Me.NumericUpDownPers, "NumericUpDownPers")
        Me.NumericUpDownPers.Name = "NumericUpDownPers"
        '
        'LabelDiscountReal
        '
        resources.ApplyResources(Me.LabelDiscountReal, "LabelDiscountReal")
        Me.LabelDiscountReal.ForeColor = System.Drawing.Color.OrangeRed
        Me.LabelDiscountReal.Name = "LabelDiscountReal"
        '
        'LabelDiscount
        '
        resources.ApplyResources(Me.LabelDiscount, "LabelDiscount")
        Me.LabelDiscount.Name = "LabelDiscount"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'flpPay
        '
        resources.ApplyResources(Me.flpPay, "flpPay")
        Me.flpPay.Controls.Add(Me.btnToolShow)
        Me.flpPay.Controls.Add(Me.btnPrn)
        Me.flpPay.Controls.Add(Me.btnPrnForce)
        Me.flpPay.Controls.Add(Me.btnInvoice)
        Me.flpPay.Controls.Add(Me.btnCajon)
        Me.flpPay.Controls.Add(Me.btnOrderDiscount)
        Me.flpPay.Controls.Add(Me.btnInvoice2)
        Me.flpPay.Controls.Add(Me.btnpreTicket)
        Me.flpPay.Controls.Add(Me.btnpreTicketCook)
        Me.flpPay.Controls.Add(Me.btnpreTicketBar)
        Me.flpPay.Controls.Add(Me.btnClean)
        Me.flpPay.Controls.Add(Me.btnCancelDesk)
        Me.flpPay.Controls.Add(Me.btnChgDesk)
        Me.flpPay.Controls.Add(Me.btnPers)
        Me.flpPay.Controls.Add(Me.btnRefesh)
        Me.flpPay.Controls.Add(Me.btnCalcReport)
        Me.flpPay.Controls.Add(Me.btnTscLabel)
        Me.flpPay.Controls.Add(Me.btnSplitTicket)
        Me.flpPay.Controls.Add(Me.btnToolHide)
        Me.flpPay.Name = "flpPay"
        '
        'btnToolShow
        '
        Me.btnToolShow.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnToolShow, "btnToolShow")
        Me.btnToolShow.ForeColor = System.Drawing.Color.Black
        Me.btnToolShow.Name = "btnToolShow"
        Me.btnToolShow.Tag = "HideToolsBar"
        Me.btnToolShow.UseVisualStyleBackColor = False
        '
        'btnPrn
        '
        Me.btnPrn.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnPrn, "btnPrn")
        Me.btnPrn.ForeColor = System.Drawing.Color.Black
        Me.btnPrn.Name = "btnPrn"
        Me.btnPrn.Tag = "printTicket:auto"
        Me.btnPrn.UseVisualStyleBackColor = False
        '
        'btnPrnForce
        '
        Me.btnPrnForce.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnPrnForce, "btnPrnForce")
        Me.btnPrnForce.ForeColor = System.Drawing.Color.Black
        Me.btnPrnForce.Name = "btnPrnForce"
        Me.btnPrnForce.Tag = "printTicket:"
        Me.btnPrnForce.UseVisualStyleBackColor = False
        '
        'btnInvoice
        '
        Me.btnInvoice.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnInvoice, "btnInvoice")
        Me.btnInvoice.ForeColor = System.Drawing.Color.Black
        Me.btnInvoice.Name = "btnInvoice"
        Me.btnInvoice.Tag = "btnInvoice:1"
        Me.btnInvoice.UseVisualStyleBackColor = False
        '
        'btnCajon
        '
        Me.btnCajon.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnCajon, "btnCajon")
        Me.btnCajon.ForeColor = System.Drawing.Color.Black
        Me.btnCajon.Name = "btnCajon"
        Me.btnCajon.Tag = "Cajon"
        Me.btnCajon.UseVisualStyleBackColor = False
        '
        'btnOrderDiscount
        '
        Me.btnOrderDiscount.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnOrderDiscount, "btnOrderDiscount")
        Me.btnOrderDiscount.ForeColor = System.Drawing.Color.Black
        Me.btnOrderDiscount.Name = "btnOrderDiscount"
        Me.btnOrderDiscount.Tag = "OrderDiscount"
        Me.btnOrderDiscount.UseVisualStyleBackColor = False
        '
        'btnInvoice2
        '
        Me.btnInvoice2.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnInvoice2, "btnInvoice2")
        Me.btnInvoice2.ForeColor = System.Drawing.Color.Black
        Me.btnInvoice2.Name = "btnInvoice2"
        Me.btnInvoice2.Tag = "btnInvoice2:2"
        Me.btnInvoice2.UseVisualStyleBackColor = False
        '
        'btnpreTicket
        '
        Me.btnpreTicket.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnpreTicket, "btnpreTicket")
        Me.btnpreTicket.ForeColor = System.Drawing.Color.Black
        Me.btnpreTicket.Name = "btnpreTicket"
        Me.btnpreTicket.Tag = "preTicket:"
        Me.btnpreTicket.UseVisualStyleBackColor = False
        '
        'btnpreTicketCook
        '
        Me.btnpreTicketCook.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnpreTicketCook, "btnpreTicketCook")
        Me.btnpreTicketCook.ForeColor = System.Drawing.Color.Black
        Me.btnpreTicketCook.Name = "btnpreTicketCook"
        Me.btnpreTicketCook.Tag = "preTicket:Cook"
        Me.btnpreTicketCook.UseVisualStyleBackColor = False
        '
        'btnpreTicketBar
        '
        Me.btnpreTicketBar.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnpreTicketBar, "btnpreTicketBar")
        Me.btnpreTicketBar.ForeColor = System.Drawing.Color.Black
        Me.btnpreTicketBar.Name = "btnpreTicketBar"
        Me.btnpreTicketBar.Tag = "preTicket:Bar"
        Me.btnpreTicketBar.UseVisualStyleBackColor = False
        '
        'btnClean
        '
        Me.btnClean.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnClean, "btnClean")
        Me.btnClean.ForeColor = System.Drawing.Color.Black
        Me.btnClean.Name = "btnClean"
        Me.btnClean.Tag = "CleanOrder"
        Me.btnClean.UseVisualStyleBackColor = False
        '
        'btnCancelDesk
        '
        Me.btnCancelDesk.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnCancelDesk, "btnCancelDesk")
        Me.btnCancelDesk.ForeColor = System.Drawing.Color.Black
        Me.btnCancelDesk.Name = "btnCancelDesk"
        Me.btnCancelDesk.Tag = "CancelDesk"
        Me.btnCancelDesk.UseVisualStyleBackColor = False
        '
        'btnChgDesk
        '
        Me.btnChgDesk.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnChgDesk, "btnChgDesk")
        Me.btnChgDesk.ForeColor = System.Drawing.Color.Black
        Me.btnChgDesk.Name = "btnChgDesk"
        Me.btnChgDesk.Tag = "ChangeDesk"
        Me.btnChgDesk.UseVisualStyleBackColor = False
        '
        'btnPers
        '
        Me.btnPers.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnPers, "btnPers")
        Me.btnPers.ForeColor = System.Drawing.Color.Black
        Me.btnPers.Name = "btnPers"
        Me.btnPers.Tag = "Pers"
        Me.btnPers.UseVisualStyleBackColor = False
        '
        'btnRefesh
        '
        Me.btnRefesh.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnRefesh, "btnRefesh")
        Me.btnRefesh.ForeColor = System.Drawing.Color.Black
        Me.btnRefesh.Name = "btnRefesh"
        Me.btnRefesh.Tag = "refreshOrder"
        Me.btnRefesh.UseVisualStyleBackColor = False
        '
        'btnCalcReport
        '
        Me.btnCalcReport.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnCalcReport, "btnCalcReport")
        Me.btnCalcReport.ForeColor = System.Drawing.Color.Black
        Me.btnCalcReport.Name = "btnCalcReport"
        Me.btnCalcReport.Tag = "CalcReport"
        Me.btnCalcReport.UseVisualStyleBackColor = False
        '
        'btnTscLabel
        '
        Me.btnTscLabel.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnTscLabel, "btnTscLabel")
        Me.btnTscLabel.ForeColor = System.Drawing.Color.Black
        Me.btnTscLabel.Name = "btnTscLabel"
        Me.btnTscLabel.Tag = "btnTscLabel"
        Me.btnTscLabel.UseVisualStyleBackColor = False
        '
        'btnSplitTicket
        '
        Me.btnSplitTicket.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnSplitTicket, "btnSplitTicket")
        Me.btnSplitTicket.ForeColor = System.Drawing.Color.Black
        Me.btnSplitTicket.Name = "btnSplitTicket"
        Me.btnSplitTicket.Tag = "btnSplitTicket"
        Me.btnSplitTicket.UseVisualStyleBackColor = False
        '
        'btnToolHide
        '
        Me.btnToolHide.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnToolHide, "btnToolHide")
        Me.btnToolHide.ForeColor = System.Drawing.Color.Black
        Me.btnToolHide.Name = "btnToolHide"
        Me.btnToolHide.Tag = "HideToolsBar"
        Me.btnToolHide.UseVisualStyleBackColor = False
        '
        'LabelOrderID
        '
        resources.ApplyResources(Me.LabelOrderID, "LabelOrderID")
        Me.LabelOrderID.Name = "LabelOrderID"
        Me.LabelOrderID.Tag = "ChangeInvoiceNo"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'LabelDeskNo
        '
        resources.ApplyResources(Me.LabelDeskNo, "LabelDeskNo")
        Me.LabelDeskNo.Name = "LabelDeskNo"
        '
        'LabelTotal
        '
        resources.ApplyResources(Me.LabelTotal, "LabelTotal")
        Me.LabelTotal.Name = "LabelTotal"
        '
        'LabelDesk
        '
        resources.ApplyResources(Me.LabelDesk, "LabelDesk")
        Me.LabelDesk.Name = "LabelDesk"
        '
        'LabelPers
        '
        resources.ApplyResources(Me.LabelPers, "LabelPers")
        Me.LabelPers.ForeColor = System.Drawing.Color.OrangeRed
        Me.LabelPers.Name = "LabelPers"
        '
        'page2_C_SplitContainerOrdersMenu
        '
        Me.page2_C_SplitContainerOrdersMenu.DataBindings.Add(New System.Windows.Forms.Binding("SplitterDistance", My.MySettings.Default, "SplitOrderDistance", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.page2_C_SplitContainerOrdersMenu, "page2_C_SplitContainerOrdersMenu")
        Me.page2_C_SplitContainerOrdersMenu.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.page2_C_SplitContainerOrdersMenu.Name = "page2_C_SplitContainerOrdersMenu"
        '
        'page2_C_SplitContainerOrdersMenu.Panel1
        '
        Me.page2_C_SplitContainerOrdersMenu.Panel1.Controls.Add(Me.VScroll_flpCategory)
        Me.page2_C_SplitContainerOrdersMenu.Panel1.Controls.Add(Me.flpCategory)
        '
        'page2_C_SplitContainerOrdersMenu.Panel2
        '
        Me.page2_C_SplitContainerOrdersMenu.Panel2.Controls.Add(Me.VScroll_flpOrdersMenu)
        Me.page2_C_SplitContainerOrdersMenu.Panel2.Controls.Add(Me.flpOrdersMenu)
        Me.page2_C_SplitContainerOrdersMenu.SplitterDistance = My.MySettings.Default.SplitOrderDistance
        '
        'VScroll_flpCategory
        '
        resources.ApplyResources(Me.VScroll_flpCategory, "VScroll_flpCategory")
        Me.VScroll_flpCategory.LargeChange = 50
        Me.VScroll_flpCategory.Name = "VScroll_flpCategory"
        Me.VScroll_flpCategory.SmallChange = 30
        '
        'flpCategory
        '
        resources.ApplyResources(Me.flpCategory, "flpCategory")
        Me.flpCategory.BackColor = System.Drawing.Color.Snow
        Me.flpCategory.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flpCategory.Name = "flpCategory"
        '
        'VScroll_flpOrdersMenu
        '
        resources.ApplyResources(Me.VScroll_flpOrdersMenu, "VScroll_flpOrdersMenu")
        Me.VScroll_flpOrdersMenu.LargeChange = 50
        Me.VScroll_flpOrdersMenu.Name = "VScroll_flpOrdersMenu"
        Me.VScroll_flpOrdersMenu.SmallChange = 30
        '
        'flpOrdersMenu
        '
        resources.ApplyResources(Me.flpOrdersMenu, "flpOrdersMenu")
        Me.flpOrdersMenu.BackColor = System.Drawing.Color.Snow
        Me.flpOrdersMenu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flpOrdersMenu.Name = "flpOrdersMenu"
        '
        'page2_L_Panel
        '
        Me.page2_L_Panel.Controls.Add(Me.page2_L_panel_flpOrderDetalis)
        Me.page2_L_Panel.Controls.Add(Me.page2_L_panel_NumPad)
        resources.ApplyResources(Me.page2_L_Panel, "page2_L_Panel")
        Me.page2_L_Panel.Name = "page2_L_Panel"
        '
        'page2_L_panel_flpOrderDetalis
        '
        resources.ApplyResources(Me.page2_L_panel_flpOrderDetalis, "page2_L_panel_flpOrderDetalis")
        Me.page2_L_panel_flpOrderDetalis.BackColor = System.Drawing.Color.Snow
        Me.page2_L_panel_flpOrderDetalis.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.page2_L_panel_flpOrderDetalis.Name = "page2_L_panel_flpOrderDetalis"
        '
        'page2_L_panel_NumPad
        '
        resources.ApplyResources(Me.page2_L_panel_NumPad, "page2_L_panel_NumPad")
        Me.page2_L_panel_NumPad.Name = "page2_L_panel_NumPad"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.tblMenuEdit)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'tblMenuEdit
        '
        resources.ApplyResources(Me.tblMenuEdit, "tblMenuEdit")
        Me.tblMenuEdit.Controls.Add(Me.flpMenuEdit, 1, 0)
        Me.tblMenuEdit.Controls.Add(Me.flpCategoryEdit, 0, 0)
        Me.tblMenuEdit.Name = "tblMenuEdit"
        '
        'flpMenuEdit
        '
        resources.ApplyResources(Me.flpMenuEdit, "flpMenuEdit")
        Me.flpMenuEdit.BackColor = System.Drawing.Color.Snow
        Me.flpMenuEdit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flpMenuEdit.Name = "flpMenuEdit"
        '
        'flpCategoryEdit
        '
        resources.ApplyResources(Me.flpCategoryEdit, "flpCategoryEdit")
        Me.flpCategoryEdit.BackColor = System.Drawing.Color.Snow
        Me.flpCategoryEdit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flpCategoryEdit.Name = "flpCategoryEdit"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.btnOrderListOnPending)
        Me.TabPage4.Controls.Add(Me.btnOrderListOnlyApp)
        Me.TabPage4.Controls.Add(Me.SplitContainerOrdersPending)
        resources.ApplyResources(Me.TabPage4, "TabPage4")
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'btnOrderListOnPending
        '
        Me.btnOrderListOnPending.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.btnOrderListOnPending, "btnOrderListOnPending")
        Me.btnOrderListOnPending.ForeColor = System.Drawing.Color.White
        Me.btnOrderListOnPending.Name = "btnOrderListOnPending"
        Me.btnOrderListOnPending.Tag = ""
        Me.btnOrderListOnPending.UseVisualStyleBackColor = False
        '
        'btnOrderListOnlyApp
        '
        Me.btnOrderListOnlyApp.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.btnOrderListOnlyApp, "btnOrderListOnlyApp")
        Me.btnOrderListOnlyApp.ForeColor = System.Drawing.Color.White
        Me.btnOrderListOnlyApp.Name = "btnOrderListOnlyApp"
        Me.btnOrderListOnlyApp.Tag = ""
        Me.btnOrderListOnlyApp.UseVisualStyleBackColor = False
        '
        'SplitContainerOrdersPending
        '
        resources.ApplyResources(Me.SplitContainerOrdersPending, "SplitContainerOrdersPending")
        Me.SplitContainerOrdersPending.Name = "SplitContainerOrdersPending"
        '
        'SplitContainerOrdersPending.Panel1
        '
        Me.SplitContainerOrdersPending.Panel1.Controls.Add(Me.flpOrderList)
        '
        'SplitContainerOrdersPending.Panel2
        '
        Me.SplitContainerOrdersPending.Panel2.Controls.Add(Me.flpOrderListDetalis)
        '
        'flpOrderList
        '
        resources.ApplyResources(Me.flpOrderList, "flpOrderList")
        Me.flpOrderList.BackColor = System.Drawing.Color.Snow
        Me.flpOrderList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flpOrderList.Name = "flpOrderList"
        '
        'flpOrderListDetalis
        '
        resources.ApplyResources(Me.flpOrderListDetalis, "flpOrderListDetalis")
        Me.flpOrderListDetalis.BackColor = System.Drawing.Color.Snow
        Me.flpOrderListDetalis.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flpOrderListDetalis.Name = "flpOrderListDetalis"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.SplitContainerCustomerEdit)
        resources.ApplyResources(Me.TabPage5, "TabPage5")
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'SplitContainerCustomerEdit
        '
        resources.ApplyResources(Me.SplitContainerCustomerEdit, "SplitContainerCustomerEdit")
        Me.SplitContainerCustomerEdit.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerCustomerEdit.Name = "SplitContainerCustomerEdit"
        '
        'SplitContainerCustomerEdit.Panel1
        '
        Me.SplitContainerCustomerEdit.Panel1.Controls.Add(Me.flpCusGroup)
        '
        'SplitContainerCustomerEdit.Panel2
        '
        Me.SplitContainerCustomerEdit.Panel2.Controls.Add(Me.flpClients)
        Me.SplitContainerCustomerEdit.Panel2.Controls.Add(Me.LabelTitle)
        '
        'flpCusGroup
        '
        resources.ApplyResources(Me.flpCusGroup, "flpCusGroup")
        Me.flpCusGroup.BackColor = System.Drawing.Color.Snow
        Me.flpCusGroup.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flpCusGroup.Name = "flpCusGroup"
        '
        'flpClients
        '
        resources.ApplyResources(Me.flpClients, "flpClients")
        Me.flpClients.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flpClients.Name = "flpClients"
        '
        'LabelTitle
        '
        Me.LabelTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.LabelTitle, "LabelTitle")
        Me.LabelTitle.Name = "LabelTitle"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.btnHideDate)
        Me.TabPage6.Controls.Add(Me.SplitContainerReport)
        Me.TabPage6.Controls.Add(Me.FlowLayoutPanel2)
        Me.TabPage6.Controls.Add(Me.DataGridViewSum)
        resources.ApplyResources(Me.TabPage6, "TabPage6")
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'btnHideDate
        '
        Me.btnHideDate.BackColor = System.Drawing.Color.OrangeRed
        resources.ApplyResources(Me.btnHideDate, "btnHideDate")
        Me.btnHideDate.ForeColor = System.Drawing.Color.White
        Me.btnHideDate.Name = "btnHideDate"
        Me.btnHideDate.Tag = ""
        Me.btnHideDate.UseVisualStyleBackColor = False
        '
        'SplitContainerReport
        '
        resources.ApplyResources(Me.SplitContainerReport, "SplitContainerReport")
        Me.SplitContainerReport.Name = "SplitContainerReport"
        '
        'SplitContainerReport.Panel1
        '
        Me.SplitContainerReport.Panel1.Controls.Add(Me.VScroll_flpReportDay)
        Me.SplitContainerReport.Panel1.Controls.Add(Me.flpReportDay)
        '
        'SplitContainerReport.Panel2
        '
        Me.SplitContainerReport.Panel2.Controls.Add(Me.flpReportDayDetalis)
        Me.SplitContainerReport.Panel2.Controls.Add(Me.LabelIvaDetalis)
        '
        'VScroll_flpReportDay
        '
        resources.ApplyResources(Me.VScroll_flpReportDay, "VScroll_flpReportDay")
        Me.VScroll_flpReportDay.LargeChange = 30
        Me.VScroll_flpReportDay.Name = "VScroll_flpReportDay"
        Me.VScroll_flpReportDay.SmallChange = 10
        '
        'flpReportDay
        '
        resources.ApplyResources(Me.flpReportDay, "flpReportDay")
        Me.flpReportDay.BackColor = System.Drawing.Color.Snow
        Me.flpReportDay.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flpReportDay.Name = "flpReportDay"
        '
        'flpReportDayDetalis
        '
        resources.ApplyResources(Me.flpReportDayDetalis, "flpReportDayDetalis")
        Me.flpReportDayDetalis.BackColor = System.Drawing.Color.Snow
        Me.flpReportDayDetalis.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flpReportDayDetalis.Name = "flpReportDayDetalis"
        '
        'LabelIvaDetalis
        '
        Me.LabelIvaDetalis.BackColor = System.Drawing.Color.Snow
        Me.LabelIvaDetalis.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.LabelIvaDetalis, "LabelIvaDetalis")
        Me.LabelIvaDetalis.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LabelIvaDetalis.ForeColor = System.Drawing.Color.DimGray
        Me.LabelIvaDetalis.Name = "LabelIvaDetalis"
        Me.LabelIvaDetalis.UseMnemonic = False
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.DateTimePicker1)
        Me.FlowLayoutPanel2.Controls.Add(Me.ComboBox1)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnReportPrint)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnReportHistory)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnReportMouth)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnHistoryByDay)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnRePrint)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnModifyInvoiceDates)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnOrderTop)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnSaveToHistory)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnReportExcel)
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'DateTimePicker1
        '
        resources.ApplyResources(Me.DateTimePicker1, "DateTimePicker1")
        Me.DateTimePicker1.Name = "DateTimePicker1"
        '
        'ComboBox1
        '
        resources.ApplyResources(Me.ComboBox1, "ComboBox1")
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {resources.GetString("ComboBox1.Items"), resources.GetString("ComboBox1.Items1"), resources.GetString("ComboBox1.Items2"), resources.GetString("ComboBox1.Items3")})
        Me.ComboBox1.Name = "ComboBox1"
        '
        'btnReportPrint
        '
        Me.btnReportPrint.BackColor = System.Drawing.Color.OrangeRed
        resources.ApplyResources(Me.btnReportPrint, "btnReportPrint")
        Me.btnReportPrint.ForeColor = System.Drawing.Color.White
        Me.btnReportPrint.Name = "btnReportPrint"
        Me.btnReportPrint.Tag = "printTicket:DayReport"
        Me.btnReportPrint.UseVisualStyleBackColor = False
        '
        'btnReportHistory
        '
        Me.btnReportHistory.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.btnReportHistory, "btnReportHistory")
        Me.btnReportHistory.ForeColor = System.Drawing.Color.White
        Me.btnReportHistory.Name = "btnReportHistory"
        Me.btnReportHistory.Tag = "sql:History"
        Me.btnReportHistory.UseVisualStyleBackColor = False
        '
        'btnReportMouth
        '
        Me.btnReportMouth.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.btnReportMouth, "btnReportMouth")
        Me.btnReportMouth.ForeColor = System.Drawing.Color.White
        Me.btnReportMouth.Name = "btnReportMouth"
        Me.btnReportMouth.Tag = ""
        Me.btnReportMouth.UseVisualStyleBackColor = False
        '
        'btnHistoryByDay
        '
        Me.btnHistoryByDay.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.btnHistoryByDay, "btnHistoryByDay")
        Me.btnHistoryByDay.ForeColor = System.Drawing.Color.White
        Me.btnHistoryByDay.Name = "btnHistoryByDay"
        Me.btnHistoryByDay.Tag = ""
        Me.btnHistoryByDay.UseVisualStyleBackColor = False
        '
        'btnRePrint
        '
        Me.btnRePrint.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.btnRePrint, "btnRePrint")
        Me.btnRePrint.ForeColor = System.Drawing.Color.White
        Me.btnRePrint.Name = "btnRePrint"
        Me.btnRePrint.Tag = "RePrint"
        Me.btnRePrint.UseVisualStyleBackColor = False
        '
        'btnModifyInvoiceDates
        '
        Me.btnModifyInvoiceDates.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.btnModifyInvoiceDates, "btnModifyInvoiceDates")
        Me.btnModifyInvoiceDates.ForeColor = System.Drawing.Color.White
        Me.btnModifyInvoiceDates.Name = "btnModifyInvoiceDates"
        Me.btnModifyInvoiceDates.Tag = "ModifyInvoiceDates"
        Me.btnModifyInvoiceDates.UseVisualStyleBackColor = False
        '
        'btnOrderTop
        '
        Me.btnOrderTop.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.btnOrderTop, "btnOrderTop")
        Me.btnOrderTop.ForeColor = System.Drawing.Color.White
        Me.btnOrderTop.Name = "btnOrderTop"
        Me.btnOrderTop.Tag = ""
        Me.btnOrderTop.UseVisualStyleBackColor = False
        '
        'btnSaveToHistory
        '
        Me.btnSaveToHistory.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.btnSaveToHistory, "btnSaveToHistory")
        Me.btnSaveToHistory.ForeColor = System.Drawing.Color.White
        Me.btnSaveToHistory.Name = "btnSaveToHistory"
        Me.btnSaveToHistory.Tag = "sql:SaveToHistory"
        Me.btnSaveToHistory.UseVisualStyleBackColor = False
        '
        'btnReportExcel
        '
        Me.btnReportExcel.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.btnReportExcel, "btnReportExcel")
        Me.btnReportExcel.ForeColor = System.Drawing.Color.White
        Me.btnReportExcel.Name = "btnReportExcel"
        Me.btnReportExcel.Tag = "Excel:ReportExcel"
        Me.btnReportExcel.UseVisualStyleBackColor = False
        '
        'DataGridViewSum
        '
        Me.DataGridViewSum.AllowUserToAddRows = False
        Me.DataGridViewSum.AllowUserToDeleteRows = False
        Me.DataGridViewSum.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridViewSum.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridViewSum.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewSum.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGridViewSum, "DataGridViewSum")
        Me.DataGridViewSum.GridColor = System.Drawing.Color.Black
        Me.DataGridViewSum.MultiSelect = False
        Me.DataGridViewSum.Name = "DataGridViewSum"
        Me.DataGridViewSum.ReadOnly = True
        Me.DataGridViewSum.RowHeadersVisible = False
        Me.DataGridViewSum.RowTemplate.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewSum.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.DataGridViewSum.RowTemplate.DefaultCellStyle.Format = "N2"
        Me.DataGridViewSum.RowTemplate.DefaultCellStyle.NullValue = Nothing
        Me.DataGridViewSum.RowTemplate.Height = 23
        Me.DataGridViewSum.RowTemplate.ReadOnly = True
        Me.DataGridViewSum.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.FlowLayoutPanel3)
        Me.TabPage7.Controls.Add(Me.TableLayoutPanel2)
        resources.ApplyResources(Me.TabPage7, "TabPage7")
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.Controls.Add(Me.btnCajon2)
        Me.FlowLayoutPanel3.Controls.Add(Me.btnNewToken)
        Me.FlowLayoutPanel3.Controls.Add(Me.ButtonSyncPhoto)
        Me.FlowLayoutPanel3.Controls.Add(Me.打印服务器ToolStripMenuItem)
        Me.FlowLayoutPanel3.Controls.Add(Me.PanelPrinterServerStatus)
        Me.FlowLayoutPanel3.Controls.Add(Me.btnCHN2)
        Me.FlowLayoutPanel3.Controls.Add(Me.btnES2)
        Me.FlowLayoutPanel3.Controls.Add(Me.btnENG2)
        Me.FlowLayoutPanel3.Controls.Add(Me.btnDelTaskList)
        Me.FlowLayoutPanel3.Controls.Add(Me.btnTopOrder)
        Me.FlowLayoutPanel3.Controls.Add(Me.btnUsers)
        Me.FlowLayoutPanel3.Controls.Add(Me.btnFace2faceVerification)
        Me.FlowLayoutPanel3.Controls.Add(Me.btnImportDatas)
        Me.FlowLayoutPanel3.Controls.Add(Me.btnMenuList)
        Me.FlowLayoutPanel3.Controls.Add(Me.btnTicketBaiReport)
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'btnCajon2
        '
        Me.btnCajon2.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnCajon2, "btnCajon2")
        Me.btnCajon2.ForeColor = System.Drawing.Color.Black
        Me.btnCajon2.Name = "btnCajon2"
        Me.btnCajon2.Tag = "Cajon"
        Me.btnCajon2.UseVisualStyleBackColor = False
        '
        'btnNewToken
        '
        Me.btnNewToken.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnNewToken, "btnNewToken")
        Me.btnNewToken.ForeColor = System.Drawing.Color.Black
        Me.btnNewToken.Name = "btnNewToken"
        Me.btnNewToken.Tag = "Cajon"
        Me.btnNewToken.UseVisualStyleBackColor = False
        '
        'ButtonSyncPhoto
        '
        Me.ButtonSyncPhoto.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.ButtonSyncPhoto, "ButtonSyncPhoto")
        Me.ButtonSyncPhoto.ForeColor = System.Drawing.Color.Black
        Me.ButtonSyncPhoto.Name = "ButtonSyncPhoto"
        Me.ButtonSyncPhoto.Tag = "Cajon"
        Me.ButtonSyncPhoto.UseVisualStyleBackColor = False
        '
        '打印服务器ToolStripMenuItem
        '
        Me.打印服务器ToolStripMenuItem.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.打印服务器ToolStripMenuItem, "打印服务器ToolStripMenuItem")
        Me.打印服务器ToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.打印服务器ToolStripMenuItem.Name = "打印服务器ToolStripMenuItem"
        Me.打印服务器ToolStripMenuItem.Tag = "Cajon"
        Me.打印服务器ToolStripMenuItem.UseVisualStyleBackColor = False
        '
        'PanelPrinterServerStatus
        '
        Me.PanelPrinterServerStatus.BackColor = System.Drawing.Color.White
        Me.PanelPrinterServerStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelPrinterServerStatus.Controls.Add(Me.自动启动打印服务器ToolStripMenuItem)
        Me.PanelPrinterServerStatus.Controls.Add(Me.ToolStrip服务状态)
        resources.ApplyResources(Me.PanelPrinterServerStatus, "PanelPrinterServerStatus")
        Me.PanelPrinterServerStatus.Name = "PanelPrinterServerStatus"
        '
        '自动启动打印服务器ToolStripMenuItem
        '
        Me.自动启动打印服务器ToolStripMenuItem.Checked = My.MySettings.Default.AutoStartPrintServer
        Me.自动启动打印服务器ToolStripMenuItem.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "AutoStartPrintServer", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.自动启动打印服务器ToolStripMenuItem, "自动启动打印服务器ToolStripMenuItem")
        Me.自动启动打印服务器ToolStripMenuItem.Name = "自动启动打印服务器ToolStripMenuItem"
        Me.自动启动打印服务器ToolStripMenuItem.UseVisualStyleBackColor = True
        '
        'ToolStrip服务状态
        '
        resources.ApplyResources(Me.ToolStrip服务状态, "ToolStrip服务状态")
        Me.ToolStrip服务状态.Name = "ToolStrip服务状态"
        '
        'btnCHN2
        '
        Me.btnCHN2.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnCHN2, "btnCHN2")
        Me.btnCHN2.ForeColor = System.Drawing.Color.Black
        Me.btnCHN2.Name = "btnCHN2"
        Me.btnCHN2.UseVisualStyleBackColor = False
        '
        'btnES2
        '
        Me.btnES2.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnES2, "btnES2")
        Me.btnES2.ForeColor = System.Drawing.Color.Black
        Me.btnES2.Name = "btnES2"
        Me.btnES2.UseVisualStyleBackColor = False
        '
        'btnENG2
        '
        Me.btnENG2.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnENG2, "btnENG2")
        Me.btnENG2.ForeColor = System.Drawing.Color.Black
        Me.btnENG2.Name = "btnENG2"
        Me.btnENG2.UseVisualStyleBackColor = False
        '
        'btnDelTaskList
        '
        Me.btnDelTaskList.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnDelTaskList, "btnDelTaskList")
        Me.btnDelTaskList.ForeColor = System.Drawing.Color.Black
        Me.btnDelTaskList.Name = "btnDelTaskList"
        Me.btnDelTaskList.UseVisualStyleBackColor = False
        '
        'btnTopOrder
        '
        Me.btnTopOrder.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnTopOrder, "btnTopOrder")
        Me.btnTopOrder.ForeColor = System.Drawing.Color.Black
        Me.btnTopOrder.Name = "btnTopOrder"
        Me.btnTopOrder.UseVisualStyleBackColor = False
        '
        'btnUsers
        '
        Me.btnUsers.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnUsers, "btnUsers")
        Me.btnUsers.ForeColor = System.Drawing.Color.Black
        Me.btnUsers.Name = "btnUsers"
        Me.btnUsers.UseVisualStyleBackColor = False
        '
        'btnFace2faceVerification
        '
        Me.btnFace2faceVerification.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnFace2faceVerification, "btnFace2faceVerification")
        Me.btnFace2faceVerification.ForeColor = System.Drawing.Color.Black
        Me.btnFace2faceVerification.Name = "btnFace2faceVerification"
        Me.btnFace2faceVerification.UseVisualStyleBackColor = False
        '
        'btnImportDatas
        '
        Me.btnImportDatas.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnImportDatas, "btnImportDatas")
        Me.btnImportDatas.ForeColor = System.Drawing.Color.Black
        Me.btnImportDatas.Name = "btnImportDatas"
        Me.btnImportDatas.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.FreekeyProgressBar, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.FreekeyTextBox, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.FreekeyLabel, 1, 1)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'FreekeyProgressBar
        '
        resources.ApplyResources(Me.FreekeyProgressBar, "FreekeyProgressBar")
        Me.FreekeyProgressBar.Maximum = 60
        Me.FreekeyProgressBar.Name = "FreekeyProgressBar"
        '
        'FreekeyTextBox
        '
        resources.ApplyResources(Me.FreekeyTextBox, "FreekeyTextBox")
        Me.FreekeyTextBox.Name = "FreekeyTextBox"
        '
        'FreekeyLabel
        '
        resources.ApplyResources(Me.FreekeyLabel, "FreekeyLabel")
        Me.FreekeyLabel.ForeColor = System.Drawing.Color.Black
        Me.FreekeyLabel.Name = "FreekeyLabel"
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.ConfigTlp)
        Me.TabPage8.Controls.Add(Me.flpConfig)
        Me.TabPage8.Controls.Add(Me.UcSerchConfig)
        resources.ApplyResources(Me.TabPage8, "TabPage8")
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'ConfigTlp
        '
        resources.ApplyResources(Me.ConfigTlp, "ConfigTlp")
        Me.ConfigTlp.Controls.Add(Me.CfgMiniFace, 2, 22)
        Me.ConfigTlp.Controls.Add(Me.btnPrnA5, 4, 20)
        Me.ConfigTlp.Controls.Add(Me.cbPrnA5, 0, 20)
        Me.ConfigTlp.Controls.Add(Me.btnUpdate, 4, 1)
        Me.ConfigTlp.Controls.Add(Me.Label6, 0, 22)
        Me.ConfigTlp.Controls.Add(Me.Label界面语言, 0, 0)
        Me.ConfigTlp.Controls.Add(Me.btnITA, 3, 1)
        Me.ConfigTlp.Controls.Add(Me.btnCHN, 0, 1)
        Me.ConfigTlp.Controls.Add(Me.btnES, 1, 1)
        Me.ConfigTlp.Controls.Add(Me.btnENG, 2, 1)
        Me.ConfigTlp.Controls.Add(Me.Label功能选项, 0, 3)
        Me.ConfigTlp.Controls.Add(Me.Label8, 0, 10)
        Me.ConfigTlp.Controls.Add(Me.btnPrnTest, 4, 11)
        Me.ConfigTlp.Controls.Add(Me.btnPrnCookTest, 4, 12)
        Me.ConfigTlp.Controls.Add(Me.btnPrnCookIITest, 4, 13)
        Me.ConfigTlp.Controls.Add(Me.btnPrnBarTest, 4, 14)
        Me.ConfigTlp.Controls.Add(Me.btnPrnInvoiceTest, 4, 15)
        Me.ConfigTlp.Controls.Add(Me.LabelNowVer, 5, 1)
        Me.ConfigTlp.Controls.Add(Me.ProgressBarDownload, 4, 2)
        Me.ConfigTlp.Controls.Add(Me.LabelVer, 4, 0)
        Me.ConfigTlp.Controls.Add(Me.Label5, 0, 4)
        Me.ConfigTlp.Controls.Add(Me.DbName, 1, 4)
        Me.ConfigTlp.Controls.Add(Me.btnCfgDb, 4, 4)
        Me.ConfigTlp.Controls.Add(Me.CheckBox2, 0, 5)
        Me.ConfigTlp.Controls.Add(Me.CheckBox3, 0, 6)
        Me.ConfigTlp.Controls.Add(Me.CheckBox6, 0, 7)
        Me.ConfigTlp.Controls.Add(Me.CheckBox4, 0, 8)
        Me.ConfigTlp.Controls.Add(Me.CheckBox5, 0, 9)
        Me.ConfigTlp.Controls.Add(Me.PrinterDirectPrint, 0, 11)
        Me.ConfigTlp.Controls.Add(Me.cbPrinterCook, 0, 12)
        Me.ConfigTlp.Controls.Add(Me.cbPrinterCookII, 0, 13)
        Me.ConfigTlp.Controls.Add(Me.cbPrinterBar, 0, 14)
        Me.ConfigTlp.Controls.Add(Me.cbPrinterInvoice, 0, 15)
        Me.ConfigTlp.Controls.Add(Me.LinkLabel1, 5, 3)
        Me.ConfigTlp.Controls.Add(Me.cbPrnA1, 0, 16)
        Me.ConfigTlp.Controls.Add(Me.btnPrnA1, 4, 16)
        Me.ConfigTlp.Controls.Add(Me.btnPrnA2, 4, 17)
        Me.ConfigTlp.Controls.Add(Me.cbPrnA2, 0, 17)
        Me.ConfigTlp.Controls.Add(Me.cbPrnA3, 0, 18)
        Me.ConfigTlp.Controls.Add(Me.btnPrnA3, 4, 18)
        Me.ConfigTlp.Controls.Add(Me.cbPrnA4, 0, 19)
        Me.ConfigTlp.Controls.Add(Me.btnPrnA4, 4, 19)
        Me.ConfigTlp.Controls.Add(Me.cbPrnA0, 0, 21)
        Me.ConfigTlp.Controls.Add(Me.btnPrnA0, 4, 21)
        Me.ConfigTlp.Name = "ConfigTlp"
        '
        'CfgMiniFace
        '
        Me.CfgMiniFace.BackColor = System.Drawing.Color.White
        Me.CfgMiniFace.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CfgMiniFace.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "miniFace", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.CfgMiniFace, "CfgMiniFace")
        Me.CfgMiniFace.ForeColor = System.Drawing.Color.DimGray
        Me.CfgMiniFace.Name = "CfgMiniFace"
        Me.CfgMiniFace.Value = My.MySettings.Default.miniFace
        '
        'btnPrnA5
        '
        Me.btnPrnA5.BackColor = System.Drawing.Color.DarkGray
        Me.ConfigTlp.SetColumnSpan(Me.btnPrnA5, 2)
        resources.ApplyResources(Me.btnPrnA5, "btnPrnA5")
        Me.btnPrnA5.ForeColor = System.Drawing.Color.White
        Me.btnPrnA5.Name = "btnPrnA5"
        Me.btnPrnA5.Tag = "A5"
        Me.btnPrnA5.UseVisualStyleBackColor = False
        '
        'cbPrnA5
        '
        Me.ConfigTlp.SetColumnSpan(Me.cbPrnA5, 4)
        resources.ApplyResources(Me.cbPrnA5, "cbPrnA5")
        Me.cbPrnA5.FormattingEnabled = True
        Me.cbPrnA5.Name = "cbPrnA5"
        Me.cbPrnA5.Tag = "A5"
        '
        'btnUpdate
        '
        Me.btnUpdate.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.btnUpdate, "btnUpdate")
        Me.btnUpdate.ForeColor = System.Drawing.Color.White
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.ConfigTlp.SetColumnSpan(Me.Label6, 2)
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.DimGray
        Me.Label6.Name = "Label6"
        '
        'Label界面语言
        '
        Me.ConfigTlp.SetColumnSpan(Me.Label界面语言, 4)
        resources.ApplyResources(Me.Label界面语言, "Label界面语言")
        Me.Label界面语言.Name = "Label界面语言"
        '
        'btnITA
        '
        Me.btnITA.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.btnITA, "btnITA")
        Me.btnITA.ForeColor = System.Drawing.Color.White
        Me.btnITA.Name = "btnITA"
        Me.btnITA.UseVisualStyleBackColor = False
        '
        'btnCHN
        '
        Me.btnCHN.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.btnCHN, "btnCHN")
        Me.btnCHN.ForeColor = System.Drawing.Color.White
        Me.btnCHN.Name = "btnCHN"
        Me.btnCHN.UseVisualStyleBackColor = False
        '
        'btnES
        '
        Me.btnES.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.btnES, "btnES")
        Me.btnES.ForeColor = System.Drawing.Color.White
        Me.btnES.Name = "btnES"
        Me.btnES.UseVisualStyleBackColor = False
        '
        'btnENG
        '
        Me.btnENG.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.btnENG, "btnENG")
        Me.btnENG.ForeColor = System.Drawing.Color.White
        Me.btnENG.Name = "btnENG"
        Me.btnENG.UseVisualStyleBackColor = False
        '
        'Label功能选项
        '
        Me.ConfigTlp.SetColumnSpan(Me.Label功能选项, 5)
        resources.ApplyResources(Me.Label功能选项, "Label功能选项")
        Me.Label功能选项.Name = "Label功能选项"
        '
        'Label8
        '
        Me.ConfigTlp.SetColumnSpan(Me.Label8, 5)
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'btnPrnTest
        '
        Me.btnPrnTest.BackColor = System.Drawing.Color.DarkGray
        Me.ConfigTlp.SetColumnSpan(Me.btnPrnTest, 2)
        resources.ApplyResources(Me.btnPrnTest, "btnPrnTest")
        Me.btnPrnTest.ForeColor = System.Drawing.Color.White
        Me.btnPrnTest.Name = "btnPrnTest"
        Me.btnPrnTest.UseVisualStyleBackColor = False
        '
        'btnPrnCookTest
        '
        Me.btnPrnCookTest.BackColor = System.Drawing.Color.DarkGray
        Me.ConfigTlp.SetColumnSpan(Me.btnPrnCookTest, 2)
        resources.ApplyResources(Me.btnPrnCookTest, "btnPrnCookTest")
        Me.btnPrnCookTest.ForeColor = System.Drawing.Color.White
        Me.btnPrnCookTest.Name = "btnPrnCookTest"
        Me.btnPrnCookTest.UseVisualStyleBackColor = False
        '
        'btnPrnCookIITest
        '
        Me.btnPrnCookIITest.BackColor = System.Drawing.Color.DarkGray
        Me.ConfigTlp.SetColumnSpan(Me.btnPrnCookIITest, 2)
        resources.ApplyResources(Me.btnPrnCookIITest, "btnPrnCookIITest")
        Me.btnPrnCookIITest.ForeColor = System.Drawing.Color.White
        Me.btnPrnCookIITest.Name = "btnPrnCookIITest"
        Me.btnPrnCookIITest.UseVisualStyleBackColor = False
        '
        'btnPrnBarTest
        '
        Me.btnPrnBarTest.BackColor = System.Drawing.Color.DarkGray
        Me.ConfigTlp.SetColumnSpan(Me.btnPrnBarTest, 2)
        resources.ApplyResources(Me.btnPrnBarTest, "btnPrnBarTest")
        Me.btnPrnBarTest.ForeColor = System.Drawing.Color.White
        Me.btnPrnBarTest.Name = "btnPrnBarTest"
        Me.btnPrnBarTest.UseVisualStyleBackColor = False
        '
        'btnPrnInvoiceTest
        '
        Me.btnPrnInvoiceTest.BackColor = System.Drawing.Color.DarkGray
        Me.ConfigTlp.SetColumnSpan(Me.btnPrnInvoiceTest, 2)
        resources.ApplyResources(Me.btnPrnInvoiceTest, "btnPrnInvoiceTest")
        Me.btnPrnInvoiceTest.ForeColor = System.Drawing.Color.White
        Me.btnPrnInvoiceTest.Name = "btnPrnInvoiceTest"
        Me.btnPrnInvoiceTest.UseVisualStyleBackColor = False
        '
        'LabelNowVer
        '
        resources.ApplyResources(Me.LabelNowVer, "LabelNowVer")
        Me.LabelNowVer.BackColor = System.Drawing.Color.DarkGray
        Me.LabelNowVer.ForeColor = System.Drawing.Color.White
        Me.LabelNowVer.Name = "LabelNowVer"
        '
        'ProgressBarDownload
        '
        Me.ConfigTlp.SetColumnSpan(Me.ProgressBarDownload, 2)
        resources.ApplyResources(Me.ProgressBarDownload, "ProgressBarDownload")
        Me.ProgressBarDownload.Name = "ProgressBarDownload"
        '
        'LabelVer
        '
        resources.ApplyResources(Me.LabelVer, "LabelVer")
        Me.ConfigTlp.SetColumnSpan(Me.LabelVer, 2)
        Me.LabelVer.ForeColor = System.Drawing.Color.DimGray
        Me.LabelVer.Name = "LabelVer"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.DimGray
        Me.Label5.Name = "Label5"
        '
        'DbName
        '
        Me.DbName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ConfigTlp.SetColumnSpan(Me.DbName, 3)
        Me.DbName.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "db", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.DbName, "DbName")
        Me.DbName.ForeColor = System.Drawing.Color.DimGray
        Me.DbName.Name = "DbName"
        Me.DbName.Text = My.MySettings.Default.db
        Me.DbName.UseSystemPasswordChar = True
        '
        'btnCfgDb
        '
        Me.btnCfgDb.BackColor = System.Drawing.Color.DarkGray
        Me.ConfigTlp.SetColumnSpan(Me.btnCfgDb, 2)
        resources.ApplyResources(Me.btnCfgDb, "btnCfgDb")
        Me.btnCfgDb.ForeColor = System.Drawing.Color.White
        Me.btnCfgDb.Name = "btnCfgDb"
        Me.btnCfgDb.UseVisualStyleBackColor = False
        '
        'CheckBox2
        '
        Me.CheckBox2.Checked = My.MySettings.Default.fullwindow
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ConfigTlp.SetColumnSpan(Me.CheckBox2, 6)
        Me.CheckBox2.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "fullwindow", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.CheckBox2, "CheckBox2")
        Me.CheckBox2.ForeColor = System.Drawing.Color.DimGray
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.Checked = My.MySettings.Default.OrderbyBusyDesk
        Me.ConfigTlp.SetColumnSpan(Me.CheckBox3, 6)
        Me.CheckBox3.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "OrderbyBusyDesk", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.CheckBox3, "CheckBox3")
        Me.CheckBox3.ForeColor = System.Drawing.Color.DimGray
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.Checked = My.MySettings.Default.AutoKB
        Me.ConfigTlp.SetColumnSpan(Me.CheckBox6, 6)
        Me.CheckBox6.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "AutoKB", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.CheckBox6, "CheckBox6")
        Me.CheckBox6.ForeColor = System.Drawing.Color.DimGray
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.Checked = My.MySettings.Default.prnTicketFootNvLogo
        Me.ConfigTlp.SetColumnSpan(Me.CheckBox4, 6)
        Me.CheckBox4.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "prnTicketFootNvLogo", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.CheckBox4, "CheckBox4")
        Me.CheckBox4.ForeColor = System.Drawing.Color.DimGray
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.Checked = My.MySettings.Default.UseLocalPrinter
        Me.ConfigTlp.SetColumnSpan(Me.CheckBox5, 6)
        Me.CheckBox5.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "UseLocalPrinter", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.CheckBox5, "CheckBox5")
        Me.CheckBox5.ForeColor = System.Drawing.Color.DimGray
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'PrinterDirectPrint
        '
        Me.ConfigTlp.SetColumnSpan(Me.PrinterDirectPrint, 4)
        Me.PrinterDirectPrint.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "DirectPrint_Port", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.PrinterDirectPrint, "PrinterDirectPrint")
        Me.PrinterDirectPrint.FormattingEnabled = True
        Me.PrinterDirectPrint.Name = "PrinterDirectPrint"
        Me.PrinterDirectPrint.Text = My.MySettings.Default.DirectPrint_Port
        '
        'cbPrinterCook
        '
        Me.ConfigTlp.SetColumnSpan(Me.cbPrinterCook, 4)
        Me.cbPrinterCook.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "cookPrinter", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.cbPrinterCook, "cbPrinterCook")
        Me.cbPrinterCook.FormattingEnabled = True
        Me.cbPrinterCook.Name = "cbPrinterCook"
        Me.cbPrinterCook.Text = My.MySettings.Default.cookPrinter
        '
        'cbPrinterCookII
        '
        Me.ConfigTlp.SetColumnSpan(Me.cbPrinterCookII, 4)
        Me.cbPrinterCookII.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "cookPrinterII", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.cbPrinterCookII, "cbPrinterCookII")
        Me.cbPrinterCookII.FormattingEnabled = True
        Me.cbPrinterCookII.Name = "cbPrinterCookII"
        Me.cbPrinterCookII.Text = My.MySettings.Default.cookPrinterII
        '
        'cbPrinterBar
        '
        Me.ConfigTlp.SetColumnSpan(Me.cbPrinterBar, 4)
        Me.cbPrinterBar.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "barPrinter", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.cbPrinterBar, "cbPrinterBar")
        Me.cbPrinterBar.FormattingEnabled = True
        Me.cbPrinterBar.Name = "cbPrinterBar"
        Me.cbPrinterBar.Text = My.MySettings.Default.barPrinter
        '
        'cbPrinterInvoice
        '
        Me.ConfigTlp.SetColumnSpan(Me.cbPrinterInvoice, 4)
        Me.cbPrinterInvoice.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "InvoicePrinter", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        resources.ApplyResources(Me.cbPrinterInvoice, "cbPrinterInvoice")
        Me.cbPrinterInvoice.FormattingEnabled = True
        Me.cbPrinterInvoice.Name = "cbPrinterInvoice"
        Me.cbPrinterInvoice.Text = My.MySettings.Default.InvoicePrinter
        '
        'LinkLabel1
        '
        resources.ApplyResources(Me.LinkLabel1, "LinkLabel1")
        Me.LinkLabel1.ForeColor = System.Drawing.Color.DimGray
        Me.LinkLabel1.LinkColor = System.Drawing.Color.DimGray
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.TabStop = True
        '
        'cbPrnA1
        '
        Me.ConfigTlp.SetColumnSpan(Me.cbPrnA1, 4)
        resources.ApplyResources(Me.cbPrnA1, "cbPrnA1")
        Me.cbPrnA1.FormattingEnabled = True
        Me.cbPrnA1.Name = "cbPrnA1"
        Me.cbPrnA1.Tag = "A1"
        '
        'btnPrnA1
        '
        Me.btnPrnA1.BackColor = System.Drawing.Color.DarkGray
        Me.ConfigTlp.SetColumnSpan(Me.btnPrnA1, 2)
        resources.ApplyResources(Me.btnPrnA1, "btnPrnA1")
        Me.btnPrnA1.ForeColor = System.Drawing.Color.White
        Me.btnPrnA1.Name = "btnPrnA1"
        Me.btnPrnA1.Tag = "A1"
        Me.btnPrnA1.UseVisualStyleBackColor = False
        '
        'btnPrnA2
        '
        Me.btnPrnA2.BackColor = System.Drawing.Color.DarkGray
        Me.ConfigTlp.SetColumnSpan(Me.btnPrnA2, 2)
        resources.ApplyResources(Me.btnPrnA2, "btnPrnA2")
        Me.btnPrnA2.ForeColor = System.Drawing.Color.White
        Me.btnPrnA2.Name = "btnPrnA2"
        Me.btnPrnA2.Tag = "A2"
        Me.btnPrnA2.UseVisualStyleBackColor = False
        '
        'cbPrnA2
        '
        Me.ConfigTlp.SetColumnSpan(Me.cbPrnA2, 4)
        resources.ApplyResources(Me.cbPrnA2, "cbPrnA2")
        Me.cbPrnA2.FormattingEnabled = True
        Me.cbPrnA2.Name = "cbPrnA2"
        Me.cbPrnA2.Tag = "A2"
        '
        'cbPrnA3
        '
        Me.ConfigTlp.SetColumnSpan(Me.cbPrnA3, 4)
        resources.ApplyResources(Me.cbPrnA3, "cbPrnA3")
        Me.cbPrnA3.FormattingEnabled = True
        Me.cbPrnA3.Name = "cbPrnA3"
        Me.cbPrnA3.Tag = "A3"
        '
        'btnPrnA3
        '
        Me.btnPrnA3.BackColor = System.Drawing.Color.DarkGray
        Me.ConfigTlp.SetColumnSpan(Me.btnPrnA3, 2)
        resources.ApplyResources(Me.btnPrnA3, "btnPrnA3")
        Me.btnPrnA3.ForeColor = System.Drawing.Color.White
        Me.btnPrnA3.Name = "btnPrnA3"
        Me.btnPrnA3.Tag = "A3"
        Me.btnPrnA3.UseVisualStyleBackColor = False
        '
        'cbPrnA4
        '
        Me.ConfigTlp.SetColumnSpan(Me.cbPrnA4, 4)
        resources.ApplyResources(Me.cbPrnA4, "cbPrnA4")
        Me.cbPrnA4.FormattingEnabled = True
        Me.cbPrnA4.Name = "cbPrnA4"
        Me.cbPrnA4.Tag = "A4"
        '
        'btnPrnA4
        '
        Me.btnPrnA4.BackColor = System.Drawing.Color.DarkGray
        Me.ConfigTlp.SetColumnSpan(Me.btnPrnA4, 2)
        resources.ApplyResources(Me.btnPrnA4, "btnPrnA4")
        Me.btnPrnA4.ForeColor = System.Drawing.Color.White
        Me.btnPrnA4.Name = "btnPrnA4"
        Me.btnPrnA4.Tag = "A4"
        Me.btnPrnA4.UseVisualStyleBackColor = False
        '
        'cbPrnA0
        '
        Me.ConfigTlp.SetColumnSpan(Me.cbPrnA0, 4)
        resources.ApplyResources(Me.cbPrnA0, "cbPrnA0")
        Me.cbPrnA0.FormattingEnabled = True
        Me.cbPrnA0.Name = "cbPrnA0"
        Me.cbPrnA0.Tag = "A5"
        '
        'btnPrnA0
        '
        Me.btnPrnA0.BackColor = System.Drawing.Color.DarkGray
        Me.ConfigTlp.SetColumnSpan(Me.btnPrnA0, 2)
        resources.ApplyResources(Me.btnPrnA0, "btnPrnA0")
        Me.btnPrnA0.ForeColor = System.Drawing.Color.White
        Me.btnPrnA0.Name = "btnPrnA0"
        Me.btnPrnA0.Tag = "A0"
        Me.btnPrnA0.UseVisualStyleBackColor = False
        '
        'flpConfig
        '
        resources.ApplyResources(Me.flpConfig, "flpConfig")
        Me.flpConfig.BackColor = System.Drawing.Color.Snow
        Me.flpConfig.Name = "flpConfig"
        '
        'UcSerchConfig
        '
        resources.ApplyResources(Me.UcSerchConfig, "UcSerchConfig")
        Me.UcSerchConfig.Name = "UcSerchConfig"
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.LockTlp)
        resources.ApplyResources(Me.TabPage9, "TabPage9")
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'LockTlp
        '
        resources.ApplyResources(Me.LockTlp, "LockTlp")
        Me.LockTlp.Controls.Add(Me.TextBoxAdminPW, 1, 0)
        Me.LockTlp.Controls.Add(Me.btnLogin, 3, 0)
        Me.LockTlp.Controls.Add(Me.Label2, 0, 0)
        Me.LockTlp.Name = "LockTlp"
        '
        'TextBoxAdminPW
        '
        Me.TextBoxAdminPW.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LockTlp.SetColumnSpan(Me.TextBoxAdminPW, 2)
        resources.ApplyResources(Me.TextBoxAdminPW, "TextBoxAdminPW")
        Me.TextBoxAdminPW.Name = "TextBoxAdminPW"
        Me.TextBoxAdminPW.UseSystemPasswordChar = True
        '
        'btnLogin
        '
        Me.btnLogin.BackColor = System.Drawing.Color.OrangeRed
        resources.ApplyResources(Me.btnLogin, "btnLogin")
        Me.btnLogin.ForeColor = System.Drawing.Color.White
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.UseVisualStyleBackColor = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.TabPage10_Down_SplitContainer1)
        Me.TabPage10.Controls.Add(Me.TabPage10_Top_FlowLayoutPanel)
        resources.ApplyResources(Me.TabPage10, "TabPage10")
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'TabPage10_Down_SplitContainer1
        '
        resources.ApplyResources(Me.TabPage10_Down_SplitContainer1, "TabPage10_Down_SplitContainer1")
        Me.TabPage10_Down_SplitContainer1.Name = "TabPage10_Down_SplitContainer1"
        '
        'TabPage10_Down_SplitContainer1.Panel1
        '
        Me.TabPage10_Down_SplitContainer1.Panel1.Controls.Add(Me.VScrollBar1)
        Me.TabPage10_Down_SplitContainer1.Panel1.Controls.Add(Me.FlowLayoutPanel1)
        '
        'TabPage10_Down_SplitContainer1.Panel2
        '
        Me.TabPage10_Down_SplitContainer1.Panel2Collapsed = True
        '
        'VScrollBar1
        '
        resources.ApplyResources(Me.VScrollBar1, "VScrollBar1")
        Me.VScrollBar1.LargeChange = 30
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.SmallChange = 10
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.BackColor = System.Drawing.Color.Snow
        Me.FlowLayoutPanel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'TabPage10_Top_FlowLayoutPanel
        '
        Me.TabPage10_Top_FlowLayoutPanel.Controls.Add(Me.btn销售排行)
        Me.TabPage10_Top_FlowLayoutPanel.Controls.Add(Me.btn销售排行类别)
        Me.TabPage10_Top_FlowLayoutPanel.Controls.Add(Me.btn类别销售排行)
        Me.TabPage10_Top_FlowLayoutPanel.Controls.Add(Me.btn导出)
        resources.ApplyResources(Me.TabPage10_Top_FlowLayoutPanel, "TabPage10_Top_FlowLayoutPanel")
        Me.TabPage10_Top_FlowLayoutPanel.Name = "TabPage10_Top_FlowLayoutPanel"
        '
        'btn销售排行
        '
        Me.btn销售排行.BackColor = System.Drawing.Color.OrangeRed
        resources.ApplyResources(Me.btn销售排行, "btn销售排行")
        Me.btn销售排行.ForeColor = System.Drawing.Color.White
        Me.btn销售排行.Name = "btn销售排行"
        Me.btn销售排行.Tag = ""
        Me.btn销售排行.UseVisualStyleBackColor = False
        '
        'btn销售排行类别
        '
        Me.btn销售排行类别.BackColor = System.Drawing.Color.OrangeRed
        resources.ApplyResources(Me.btn销售排行类别, "btn销售排行类别")
        Me.btn销售排行类别.ForeColor = System.Drawing.Color.White
        Me.btn销售排行类别.Name = "btn销售排行类别"
        Me.btn销售排行类别.Tag = ""
        Me.btn销售排行类别.UseVisualStyleBackColor = False
        '
        'btn类别销售排行
        '
        Me.btn类别销售排行.BackColor = System.Drawing.Color.OrangeRed
        resources.ApplyResources(Me.btn类别销售排行, "btn类别销售排行")
        Me.btn类别销售排行.ForeColor = System.Drawing.Color.White
        Me.btn类别销售排行.Name = "btn类别销售排行"
        Me.btn类别销售排行.Tag = ""
        Me.btn类别销售排行.UseVisualStyleBackColor = False
        '
        'btn导出
        '
        Me.btn导出.BackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.btn导出, "btn导出")
        Me.btn导出.ForeColor = System.Drawing.Color.White
        Me.btn导出.Name = "btn导出"
        Me.btn导出.UseVisualStyleBackColor = False
        '
        'UcKeyboard1
        '
        Me.UcKeyboard1.BackColor = System.Drawing.Color.Tomato
        resources.ApplyResources(Me.UcKeyboard1, "UcKeyboard1")
        Me.UcKeyboard1.Name = "UcKeyboard1"
        '
        'TimerRefreshTable
        '
        Me.TimerRefreshTable.Enabled = True
        Me.TimerRefreshTable.Interval = 8000
        '
        'tplLeft
        '
        resources.ApplyResources(Me.tplLeft, "tplLeft")
        Me.tplLeft.Controls.Add(Me.btnKeyBoard, 0, 8)
        Me.tplLeft.Controls.Add(Me.btnLeft8, 0, 7)
        Me.tplLeft.Controls.Add(Me.btnLeft7, 0, 6)
        Me.tplLeft.Controls.Add(Me.btnLeft6, 0, 5)
        Me.tplLeft.Controls.Add(Me.btnLeft5, 0, 4)
        Me.tplLeft.Controls.Add(Me.btnLeft4, 0, 3)
        Me.tplLeft.Controls.Add(Me.btnLeft3, 0, 2)
        Me.tplLeft.Controls.Add(Me.btnLeft2, 0, 1)
        Me.tplLeft.Controls.Add(Me.btnLeft1, 0, 0)
        Me.tplLeft.Name = "tplLeft"
        '
        'btnKeyBoard
        '
        Me.btnKeyBoard.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnKeyBoard, "btnKeyBoard")
        Me.btnKeyBoard.ForeColor = System.Drawing.Color.White
        Me.btnKeyBoard.Name = "btnKeyBoard"
        Me.btnKeyBoard.Tag = "7"
        Me.btnKeyBoard.UseVisualStyleBackColor = False
        '
        'btnLeft8
        '
        Me.btnLeft8.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnLeft8, "btnLeft8")
        Me.btnLeft8.ForeColor = System.Drawing.Color.White
        Me.btnLeft8.Name = "btnLeft8"
        Me.btnLeft8.Tag = "7"
        Me.btnLeft8.UseVisualStyleBackColor = False
        '
        'btnLeft7
        '
        Me.btnLeft7.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnLeft7, "btnLeft7")
        Me.btnLeft7.ForeColor = System.Drawing.Color.White
        Me.btnLeft7.Name = "btnLeft7"
        Me.btnLeft7.Tag = "6"
        Me.btnLeft7.UseVisualStyleBackColor = False
        '
        'btnLeft6
        '
        Me.btnLeft6.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnLeft6, "btnLeft6")
        Me.btnLeft6.ForeColor = System.Drawing.Color.White
        Me.btnLeft6.Name = "btnLeft6"
        Me.btnLeft6.Tag = "5"
        Me.btnLeft6.UseVisualStyleBackColor = False
        '
        'btnLeft5
        '
        Me.btnLeft5.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnLeft5, "btnLeft5")
        Me.btnLeft5.ForeColor = System.Drawing.Color.White
        Me.btnLeft5.Name = "btnLeft5"
        Me.btnLeft5.Tag = "4"
        Me.btnLeft5.UseVisualStyleBackColor = False
        '
        'btnLeft4
        '
        Me.btnLeft4.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnLeft4, "btnLeft4")
        Me.btnLeft4.ForeColor = System.Drawing.Color.White
        Me.btnLeft4.Name = "btnLeft4"
        Me.btnLeft4.Tag = "3"
        Me.btnLeft4.UseVisualStyleBackColor = False
        '
        'btnLeft3
        '
        Me.btnLeft3.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnLeft3, "btnLeft3")
        Me.btnLeft3.ForeColor = System.Drawing.Color.White
        Me.btnLeft3.Name = "btnLeft3"
        Me.btnLeft3.Tag = "2"
        Me.btnLeft3.UseVisualStyleBackColor = False
        '
        'btnLeft2
        '
        Me.btnLeft2.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnLeft2, "btnLeft2")
        Me.btnLeft2.ForeColor = System.Drawing.Color.White
        Me.btnLeft2.Name = "btnLeft2"
        Me.btnLeft2.Tag = "1"
        Me.btnLeft2.UseVisualStyleBackColor = False
        '
        'btnLeft1
        '
        Me.btnLeft1.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnLeft1, "btnLeft1")
        Me.btnLeft1.ForeColor = System.Drawing.Color.White
        Me.btnLeft1.Name = "btnLeft1"
        Me.btnLeft1.Tag = "0"
        Me.btnLeft1.UseVisualStyleBackColor = False
        '
        'TimerChkWebPrint
        '
        Me.TimerChkWebPrint.Interval = 4000
        '
        'FreekeyTimer
        '
        Me.FreekeyTimer.Interval = 20000
        '
        'btnMenuList
        '
        Me.btnMenuList.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnMenuList, "btnMenuList")
        Me.btnMenuList.ForeColor = System.Drawing.Color.Black
        Me.btnMenuList.Name = "btnMenuList"
        Me.btnMenuList.UseVisualStyleBackColor = False
        '
        'btnTicketBaiReport
        '
        Me.btnTicketBaiReport.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnTicketBaiReport, "btnTicketBaiReport")
        Me.btnTicketBaiReport.ForeColor = System.Drawing.Color.Black
        Me.btnTicketBaiReport.Name = "btnTicketBaiReport"
        Me.btnTicketBaiReport.UseVisualStyleBackColor = False
        '
        'FormRes
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainerMain)
        Me.Controls.Add(Me.tplLeft)
        Me.Name = "FormRes"
        Me.SplitContainerMain.Panel1.ResumeLayout(False)
        Me.SplitContainerMain.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerMain.ResumeLayout(False)
        Me.TabControlMain.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.page2_TplOrders.ResumeLayout(False)
        Me.page2_R_PanelOrderRight.ResumeLayout(False)
        Me.page2_R_PanelOrderRight.PerformLayout()
        Me.GroupBoxDiscount.ResumeLayout(False)
        Me.GroupBoxDiscount.PerformLayout()
        CType(Me.NumericUpDownDiscountPercent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownDiscount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownPers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.flpPay.ResumeLayout(False)
        Me.page2_C_SplitContainerOrdersMenu.Panel1.ResumeLayout(False)
        Me.page2_C_SplitContainerOrdersMenu.Panel2.ResumeLayout(False)
        CType(Me.page2_C_SplitContainerOrdersMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.page2_C_SplitContainerOrdersMenu.ResumeLayout(False)
        Me.page2_L_Panel.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.tblMenuEdit.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.SplitContainerOrdersPending.Panel1.ResumeLayout(False)
        Me.SplitContainerOrdersPending.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerOrdersPending, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerOrdersPending.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.SplitContainerCustomerEdit.Panel1.ResumeLayout(False)
        Me.SplitContainerCustomerEdit.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerCustomerEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerCustomerEdit.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.SplitContainerReport.Panel1.ResumeLayout(False)
        Me.SplitContainerReport.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerReport.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        CType(Me.DataGridViewSum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.PanelPrinterServerStatus.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        Me.ConfigTlp.ResumeLayout(False)
        Me.ConfigTlp.PerformLayout()
        CType(Me.CfgMiniFace, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage9.ResumeLayout(False)
        Me.LockTlp.ResumeLayout(False)
        Me.LockTlp.PerformLayout()
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage10_Down_SplitContainer1.Panel1.ResumeLayout(False)
        CType(Me.TabPage10_Down_SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage10_Down_SplitContainer1.ResumeLayout(False)
        Me.TabPage10_Top_FlowLayoutPanel.ResumeLayout(False)
        Me.tplLeft.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
