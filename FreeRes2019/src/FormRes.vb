Option Explicit On
Imports System.Drawing.Printing
Imports System.Net.WebRequestMethods
Imports DORVOLIO.Printer
Imports DORVOLIO.Restaurant
Imports DORVOLIO_DataBase
Imports DSAPI.Printer
Imports MiniExcelLibs
Imports System.Drawing.SystemColors
Imports System.Net.NetworkInformation

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormRes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Class-level fields start at their type defaults: False for Booleans, 0 for Integers and
    ''' Nothing for references, until code assigns them.
    ''' </summary>
    Private loadFinish As Boolean
    ''' <summary>
    ''' When the form was made: the start-up log lines give the milliseconds since then.
    ''' </summary>
    Dim starttime As Date = Now
    ''' <summary>
    ''' ComponentResourceManager reads the resources stored for FormRes (its .resx). As a field
    ''' initializer it is made when the form is constructed.
    ''' </summary>
    Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(FormRes))
    ''' <summary>
    ''' Field initializers run in declaration order, so service already exists when strOutputData
    ''' below reads service.strOutputData. Moving this line below that one would make the read hit
    ''' Nothing.
    ''' </summary>
    Private service As New DORVOLIO.Restaurant.Rservice

    ''' <summary>
    ''' Dim at class level declares a Private field, the same access as the Private fields around
    ''' it.
    ''' </summary>
    Dim titleOrg As String
    Private flpPayCtrlConut As Integer
    Dim index As Integer
    ''' <summary>The text of the test prints: the service's test text.</summary>
    Dim strOutputData As String = service.strOutputData
    Dim isIdel As Boolean
    ''' <summary>
    ''' A Color field starts as Color.Empty until code stores a colour in it.
    ''' </summary>
    Dim Button打印服务器_BackColor As Color

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to the control held in this field. Assigning a new
    ''' object to the field moves those handlers to the new object and detaches them from the old
    ''' one.
    ''' </summary>
    Friend WithEvents TimerChkWebPrint As Timer
    ''' <summary>
    ''' Typed as a Button, not a ToolStripMenuItem, whatever its name says, so any code using it
    ''' gets Button members and events.
    ''' </summary>
    Friend WithEvents 打印服务器ToolStripMenuItem As Button
    Friend WithEvents btnCalcReport As Button
    Friend WithEvents FreekeyTextBox As TextBox
    Friend WithEvents FreekeyLabel As Label
    Friend WithEvents FreekeyProgressBar As ProgressBar
    Friend WithEvents FreekeyTimer As Timer
    Friend WithEvents LinkLabel1 As LinkLabel
    ''' <summary>
    ''' FormTSC reaches this button through the FormRes default instance when it closes, and sets
    ''' its Visible from My.Settings.ActiveTscLabel; being Friend is what lets that other form touch
    ''' it.
    ''' </summary>
    Friend WithEvents btnTscLabel As Button
    Friend WithEvents btnSplitTicket As Button
    Friend WithEvents LockTlp As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents ConfigTlp As TableLayoutPanel
    Friend WithEvents Label界面语言 As Label
    Friend WithEvents Label功能选项 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents btnDelTaskList As Button
    Friend WithEvents btnTopOrder As Button
    Friend WithEvents TabPage10 As TabPage
    Friend WithEvents btn销售排行 As Button
    Friend WithEvents TabPage10_Down_SplitContainer1 As SplitContainer
    Friend WithEvents VScrollBar1 As VScrollBar
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents btnOrderTop As Button
    Friend WithEvents tblMenuEdit As TableLayoutPanel
    Friend WithEvents LabelTitle As Label
    Friend WithEvents LabelIvaDetalis As Label
    Friend WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Friend WithEvents btnRePrint As Button
    Friend WithEvents btnUsers As Button
    Friend WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Friend WithEvents PanelPrinterServerStatus As Panel
    ''' <summary>
    ''' A CheckBox, despite the ToolStripMenuItem in its name.
    ''' </summary>
    Friend WithEvents 自动启动打印服务器ToolStripMenuItem As CheckBox
    Friend WithEvents ToolStrip服务状态 As Label
    Friend WithEvents btnModifyInvoiceDates As Button
    Friend WithEvents btnToolShow As Button
    Friend WithEvents btnToolHide As Button
    Friend WithEvents btnENG2 As Button
    Friend WithEvents btnPrnA5 As Button
    Friend WithEvents cbPrnA5 As ComboBox
    Friend WithEvents cbPrnA1 As ComboBox
    Friend WithEvents btnPrnA1 As Button
    Friend WithEvents btnPrnA2 As Button
    Friend WithEvents cbPrnA2 As ComboBox
    Friend WithEvents cbPrnA3 As ComboBox
    Friend WithEvents btnPrnA3 As Button
    Friend WithEvents cbPrnA4 As ComboBox
    Friend WithEvents btnPrnA4 As Button
    Friend WithEvents cbPrnA0 As ComboBox
    Friend WithEvents btnPrnA0 As Button
    Friend WithEvents btnFace2faceVerification As Button
    Friend WithEvents page2_L_Panel As Panel
    ''' <summary>
    ''' A UcOrderNumPad, declared WithEvents like the standard controls so Handles clauses can bind
    ''' to its events.
    ''' </summary>
    Friend WithEvents page2_L_panel_NumPad As UcOrderNumPad
    Friend WithEvents TabPage10_Top_FlowLayoutPanel As FlowLayoutPanel
    Friend WithEvents btn销售排行类别 As Button
    Friend WithEvents btn类别销售排行 As Button
    Friend WithEvents btn导出 As Button
    Friend WithEvents btnImportDatas As Button
    Friend WithEvents btnMenuList As Button
    Friend WithEvents btnTicketBaiReport As Button

End Class
