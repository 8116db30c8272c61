<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcFunctions
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(UcFunctions))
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
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.PanelPrinterServerStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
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
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'btnCajon2
        '
        resources.ApplyResources(Me.btnCajon2, "btnCajon2")
        Me.btnCajon2.BackColor = System.Drawing.Color.White
        Me.btnCajon2.ForeColor = System.Drawing.Color.Black
        Me.btnCajon2.Name = "btnCajon2"
        Me.btnCajon2.Tag = "Cajon"
        Me.btnCajon2.UseVisualStyleBackColor = False
        '
        'btnNewToken
        '
        resources.ApplyResources(Me.btnNewToken, "btnNewToken")
        Me.btnNewToken.BackColor = System.Drawing.Color.White
        Me.btnNewToken.ForeColor = System.Drawing.Color.Black
        Me.btnNewToken.Name = "btnNewToken"
        Me.btnNewToken.Tag = "Cajon"
        Me.btnNewToken.UseVisualStyleBackColor = False
        '
        'ButtonSyncPhoto
        '
        resources.ApplyResources(Me.ButtonSyncPhoto, "ButtonSyncPhoto")
        Me.ButtonSyncPhoto.BackColor = System.Drawing.Color.White
        Me.ButtonSyncPhoto.ForeColor = System.Drawing.Color.Black
        Me.ButtonSyncPhoto.Name = "ButtonSyncPhoto"
        Me.ButtonSyncPhoto.Tag = "Cajon"
        Me.ButtonSyncPhoto.UseVisualStyleBackColor = False
        '
        '打印服务器ToolStripMenuItem
        '
        resources.ApplyResources(Me.打印服务器ToolStripMenuItem, "打印服务器ToolStripMenuItem")
        Me.打印服务器ToolStripMenuItem.BackColor = System.Drawing.Color.White
        Me.打印服务器ToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.打印服务器ToolStripMenuItem.Name = "打印服务器ToolStripMenuItem"
        Me.打印服务器ToolStripMenuItem.Tag = "Cajon"
        Me.打印服务器ToolStripMenuItem.UseVisualStyleBackColor = False
        '
        'PanelPrinterServerStatus
        '
        resources.ApplyResources(Me.PanelPrinterServerStatus, "PanelPrinterServerStatus")
        Me.PanelPrinterServerStatus.BackColor = System.Drawing.Color.White
        Me.PanelPrinterServerStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelPrinterServerStatus.Controls.Add(Me.自动启动打印服务器ToolStripMenuItem)
        Me.PanelPrinterServerStatus.Controls.Add(Me.ToolStrip服务状态)
        Me.PanelPrinterServerStatus.Name = "PanelPrinterServerStatus"
        '
        '自动启动打印服务器ToolStripMenuItem
        '
        resources.ApplyResources(Me.自动启动打印服务器ToolStripMenuItem, "自动启动打印服务器ToolStripMenuItem")
        Me.自动启动打印服务器ToolStripMenuItem.Checked = My.MySettings.Default.AutoStartPrintServer
        Me.自动启动打印服务器ToolStripMenuItem.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "AutoStartPrintServer", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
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
        resources.ApplyResources(Me.btnCHN2, "btnCHN2")
        Me.btnCHN2.BackColor = System.Drawing.Color.White
        Me.btnCHN2.ForeColor = System.Drawing.Color.Black
        Me.btnCHN2.Name = "btnCHN2"
        Me.btnCHN2.UseVisualStyleBackColor = False
        '
        'btnES2
        '
        resources.ApplyResources(Me.btnES2, "btnES2")
        Me.btnES2.BackColor = System.Drawing.Color.White
        Me.btnES2.ForeColor = System.Drawing.Color.Black
        Me.btnES2.Name = "btnES2"
        Me.btnES2.UseVisualStyleBackColor = False
        '
        'btnENG2
        '
        resources.ApplyResources(Me.btnENG2, "btnENG2")
        Me.btnENG2.BackColor = System.Drawing.Color.White
        Me.btnENG2.ForeColor = System.Drawing.Color.Black
        Me.btnENG2.Name = "btnENG2"
        Me.btnENG2.UseVisualStyleBackColor = False
        '
        'btnDelTaskList
        '
        resources.ApplyResources(Me.btnDelTaskList, "btnDelTaskList")
        Me.btnDelTaskList.BackColor = System.Drawing.Color.White
        Me.btnDelTaskList.ForeColor = System.Drawing.Color.Black
        Me.btnDelTaskList.Name = "btnDelTaskList"
        Me.btnDelTaskList.UseVisualStyleBackColor = False
        '
        'btnTopOrder
        '
        resources.ApplyResources(Me.btnTopOrder, "btnTopOrder")
        Me.btnTopOrder.BackColor = System.Drawing.Color.White
        Me.btnTopOrder.ForeColor = System.Drawing.Color.Black
        Me.btnTopOrder.Name = "btnTopOrder"
        Me.btnTopOrder.UseVisualStyleBackColor = False
        '
        'btnUsers
        '
        resources.ApplyResources(Me.btnUsers, "btnUsers")
        Me.btnUsers.BackColor = System.Drawing.Color.White
        Me.btnUsers.ForeColor = System.Drawing.Color.Black
        Me.btnUsers.Name = "btnUsers"
        Me.btnUsers.UseVisualStyleBackColor = False
        '
        'btnFace2faceVerification
        '
        resources.ApplyResources(Me.btnFace2faceVerification, "btnFace2faceVerification")
        Me.btnFace2faceVerification.BackColor = System.Drawing.Color.White
        Me.btnFace2faceVerification.ForeColor = System.Drawing.Color.Black
        Me.btnFace2faceVerification.Name = "btnFace2faceVerification"
        Me.btnFace2faceVerification.UseVisualStyleBackColor = False
        '
        'UcFunctions
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FlowLayoutPanel3)
        Me.Name = "UcFunctions"
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.PanelPrinterServerStatus.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Friend WithEvents btnCajon2 As Button
    Friend WithEvents btnNewToken As Button
    Friend WithEvents ButtonSyncPhoto As Button
    Friend WithEvents 打印服务器ToolStripMenuItem As Button
    Friend WithEvents PanelPrinterServerStatus As Panel
    Friend WithEvents 自动启动打印服务器ToolStripMenuItem As CheckBox
    Friend WithEvents ToolStrip服务状态 As Label
    Friend WithEvents btnCHN2 As Button
    Friend WithEvents btnES2 As Button
    Friend WithEvents btnENG2 As Button
    Friend WithEvents btnDelTaskList As Button
    Friend WithEvents btnTopOrder As Button
    Friend WithEvents btnUsers As Button
    Friend WithEvents btnFace2faceVerification As Button
End Class
