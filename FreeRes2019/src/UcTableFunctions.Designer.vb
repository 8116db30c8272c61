<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcTableFunctions
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UcTableFunctions))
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
        Me.flpPay.SuspendLayout()
        Me.SuspendLayout()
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
        resources.ApplyResources(Me.btnToolShow, "btnToolShow")
        Me.btnToolShow.BackColor = System.Drawing.Color.White
        Me.btnToolShow.ForeColor = System.Drawing.Color.Black
        Me.btnToolShow.Name = "btnToolShow"
        Me.btnToolShow.Tag = "HideToolsBar"
        Me.btnToolShow.UseVisualStyleBackColor = False
        '
        'btnPrn
        '
        resources.ApplyResources(Me.btnPrn, "btnPrn")
        Me.btnPrn.BackColor = System.Drawing.Color.White
        Me.btnPrn.ForeColor = System.Drawing.Color.Black
        Me.btnPrn.Name = "btnPrn"
        Me.btnPrn.Tag = "printTicket:auto"
        Me.btnPrn.UseVisualStyleBackColor = False
        '
        'btnPrnForce
        '
        resources.ApplyResources(Me.btnPrnForce, "btnPrnForce")
        Me.btnPrnForce.BackColor = System.Drawing.Color.White
        Me.btnPrnForce.ForeColor = System.Drawing.Color.Black
        Me.btnPrnForce.Name = "btnPrnForce"
        Me.btnPrnForce.Tag = "printTicket:"
        Me.btnPrnForce.UseVisualStyleBackColor = False
        '
        'btnInvoice
        '
        resources.ApplyResources(Me.btnInvoice, "btnInvoice")
        Me.btnInvoice.BackColor = System.Drawing.Color.White
        Me.btnInvoice.ForeColor = System.Drawing.Color.Black
        Me.btnInvoice.Name = "btnInvoice"
        Me.btnInvoice.Tag = "btnInvoice:1"
        Me.btnInvoice.UseVisualStyleBackColor = False
        '
        'btnCajon
        '
        resources.ApplyResources(Me.btnCajon, "btnCajon")
        Me.btnCajon.BackColor = System.Drawing.Color.White
        Me.btnCajon.ForeColor = System.Drawing.Color.Black
        Me.btnCajon.Name = "btnCajon"
        Me.btnCajon.Tag = "Cajon"
        Me.btnCajon.UseVisualStyleBackColor = False
        '
        'btnOrderDiscount
        '
        resources.ApplyResources(Me.btnOrderDiscount, "btnOrderDiscount")
        Me.btnOrderDiscount.BackColor = System.Drawing.Color.White
        Me.btnOrderDiscount.ForeColor = System.Drawing.Color.Black
        Me.btnOrderDiscount.Name = "btnOrderDiscount"
        Me.btnOrderDiscount.Tag = "OrderDiscount"
        Me.btnOrderDiscount.UseVisualStyleBackColor = False
        '
        'btnInvoice2
        '
        resources.ApplyResources(Me.btnInvoice2, "btnInvoice2")
        Me.btnInvoice2.BackColor = System.Drawing.Color.White
        Me.btnInvoice2.ForeColor = System.Drawing.Color.Black
        Me.btnInvoice2.Name = "btnInvoice2"
        Me.btnInvoice2.Tag = "btnInvoice2:2"
        Me.btnInvoice2.UseVisualStyleBackColor = False
        '
        'btnpreTicket
        '
        resources.ApplyResources(Me.btnpreTicket, "btnpreTicket")
        Me.btnpreTicket.BackColor = System.Drawing.Color.White
        Me.btnpreTicket.ForeColor = System.Drawing.Color.Black
        Me.btnpreTicket.Name = "btnpreTicket"
        Me.btnpreTicket.Tag = "preTicket:"
        Me.btnpreTicket.UseVisualStyleBackColor = False
        '
        'btnpreTicketCook
        '
        resources.ApplyResources(Me.btnpreTicketCook, "btnpreTicketCook")
        Me.btnpreTicketCook.BackColor = System.Drawing.Color.White
        Me.btnpreTicketCook.ForeColor = System.Drawing.Color.Black
        Me.btnpreTicketCook.Name = "btnpreTicketCook"
        Me.btnpreTicketCook.Tag = "preTicket:Cook"
        Me.btnpreTicketCook.UseVisualStyleBackColor = False
        '
        'btnpreTicketBar
        '
        resources.ApplyResources(Me.btnpreTicketBar, "btnpreTicketBar")
        Me.btnpreTicketBar.BackColor = System.Drawing.Color.White
        Me.btnpreTicketBar.ForeColor = System.Drawing.Color.Black
        Me.btnpreTicketBar.Name = "btnpreTicketBar"
        Me.btnpreTicketBar.Tag = "preTicket:Bar"
        Me.btnpreTicketBar.UseVisualStyleBackColor = False
        '
        'btnClean
        '
        resources.ApplyResources(Me.btnClean, "btnClean")
        Me.btnClean.BackColor = System.Drawing.Color.White
        Me.btnClean.ForeColor = System.Drawing.Color.Black
        Me.btnClean.Name = "btnClean"
        Me.btnClean.Tag = "CleanOrder"
        Me.btnClean.UseVisualStyleBackColor = False
        '
        'btnCancelDesk
        '
        resources.ApplyResources(Me.btnCancelDesk, "btnCancelDesk")
        Me.btnCancelDesk.BackColor = System.Drawing.Color.White
        Me.btnCancelDesk.ForeColor = System.Drawing.Color.Black
        Me.btnCancelDesk.Name = "btnCancelDesk"
        Me.btnCancelDesk.Tag = "CancelDesk"
        Me.btnCancelDesk.UseVisualStyleBackColor = False
        '
        'btnChgDesk
        '
        resources.ApplyResources(Me.btnChgDesk, "btnChgDesk")
        Me.btnChgDesk.BackColor = System.Drawing.Color.White
        Me.btnChgDesk.ForeColor = System.Drawing.Color.Black
        Me.btnChgDesk.Name = "btnChgDesk"
        Me.btnChgDesk.Tag = "ChangeDesk"
        Me.btnChgDesk.UseVisualStyleBackColor = False
        '
        'btnPers
        '
        resources.ApplyResources(Me.btnPers, "btnPers")
        Me.btnPers.BackColor = System.Drawing.Color.White
        Me.btnPers.ForeColor = System.Drawing.Color.Black
        Me.btnPers.Name = "btnPers"
        Me.btnPers.Tag = "Pers"
        Me.btnPers.UseVisualStyleBackColor = False
        '
        'btnRefesh
        '
        resources.ApplyResources(Me.btnRefesh, "btnRefesh")
        Me.btnRefesh.BackColor = System.Drawing.Color.White
        Me.btnRefesh.ForeColor = System.Drawing.Color.Black
        Me.btnRefesh.Name = "btnRefesh"
        Me.btnRefesh.Tag = "refreshOrder"
        Me.btnRefesh.UseVisualStyleBackColor = False
        '
        'btnCalcReport
        '
        resources.ApplyResources(Me.btnCalcReport, "btnCalcReport")
        Me.btnCalcReport.BackColor = System.Drawing.Color.White
        Me.btnCalcReport.ForeColor = System.Drawing.Color.Black
        Me.btnCalcReport.Name = "btnCalcReport"
        Me.btnCalcReport.Tag = "CalcReport"
        Me.btnCalcReport.UseVisualStyleBackColor = False
        '
        'btnTscLabel
        '
        resources.ApplyResources(Me.btnTscLabel, "btnTscLabel")
        Me.btnTscLabel.BackColor = System.Drawing.Color.White
        Me.btnTscLabel.ForeColor = System.Drawing.Color.Black
        Me.btnTscLabel.Name = "btnTscLabel"
        Me.btnTscLabel.Tag = "btnTscLabel"
        Me.btnTscLabel.UseVisualStyleBackColor = False
        '
        'btnSplitTicket
        '
        resources.ApplyResources(Me.btnSplitTicket, "btnSplitTicket")
        Me.btnSplitTicket.BackColor = System.Drawing.Color.White
        Me.btnSplitTicket.ForeColor = System.Drawing.Color.Black
        Me.btnSplitTicket.Name = "btnSplitTicket"
        Me.btnSplitTicket.Tag = "btnSplitTicket"
        Me.btnSplitTicket.UseVisualStyleBackColor = False
        '
        'btnToolHide
        '
        resources.ApplyResources(Me.btnToolHide, "btnToolHide")
        Me.btnToolHide.BackColor = System.Drawing.Color.White
        Me.btnToolHide.ForeColor = System.Drawing.Color.Black
        Me.btnToolHide.Name = "btnToolHide"
        Me.btnToolHide.Tag = "HideToolsBar"
        Me.btnToolHide.UseVisualStyleBackColor = False
        '
        'UcTableFunctions
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.flpPay)
        Me.Name = "UcTableFunctions"
        Me.flpPay.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents flpPay As FlowLayoutPanel
    Friend WithEvents btnToolShow As Button
    Friend WithEvents btnPrn As Button
    Friend WithEvents btnPrnForce As Button
    Friend WithEvents btnInvoice As Button
    Friend WithEvents btnCajon As Button
    Friend WithEvents btnOrderDiscount As Button
    Friend WithEvents btnInvoice2 As Button
    Friend WithEvents btnpreTicket As Button
    Friend WithEvents btnpreTicketCook As Button
    Friend WithEvents btnpreTicketBar As Button
    Friend WithEvents btnClean As Button
    Friend WithEvents btnCancelDesk As Button
    Friend WithEvents btnChgDesk As Button
    Friend WithEvents btnPers As Button
    Friend WithEvents btnRefesh As Button
    Friend WithEvents btnCalcReport As Button
    Friend WithEvents btnTscLabel As Button
    Friend WithEvents btnSplitTicket As Button
    Friend WithEvents btnToolHide As Button
End Class
