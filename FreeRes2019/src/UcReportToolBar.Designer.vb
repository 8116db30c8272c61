<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UcReportToolBar
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.btnOrderTop = New System.Windows.Forms.Button()
        Me.btnSaveToHistory = New System.Windows.Forms.Button()
        Me.btnHistoryByDay = New System.Windows.Forms.Button()
        Me.btnReportMouth = New System.Windows.Forms.Button()
        Me.btnReportHistory = New System.Windows.Forms.Button()
        Me.btnReportExcel = New System.Windows.Forms.Button()
        Me.flpReportToolBar = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnReprint = New System.Windows.Forms.Button()
        Me.flpReportToolBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOrderTop
        '
        Me.btnOrderTop.BackColor = System.Drawing.Color.DarkGray
        Me.btnOrderTop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOrderTop.ForeColor = System.Drawing.Color.White
        Me.btnOrderTop.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnOrderTop.Location = New System.Drawing.Point(350, 3)
        Me.btnOrderTop.Name = "btnOrderTop"
        Me.btnOrderTop.Size = New System.Drawing.Size(76, 45)
        Me.btnOrderTop.TabIndex = 94
        Me.btnOrderTop.Tag = ""
        Me.btnOrderTop.Text = "排行榜"
        Me.btnOrderTop.UseVisualStyleBackColor = False
        '
        'btnSaveToHistory
        '
        Me.btnSaveToHistory.BackColor = System.Drawing.Color.DarkGray
        Me.btnSaveToHistory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveToHistory.ForeColor = System.Drawing.Color.White
        Me.btnSaveToHistory.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnSaveToHistory.Location = New System.Drawing.Point(432, 3)
        Me.btnSaveToHistory.Name = "btnSaveToHistory"
        Me.btnSaveToHistory.Size = New System.Drawing.Size(96, 45)
        Me.btnSaveToHistory.TabIndex = 90
        Me.btnSaveToHistory.Tag = "sql:SaveToHistory"
        Me.btnSaveToHistory.Text = "存入历史报表"
        Me.btnSaveToHistory.UseVisualStyleBackColor = False
        '
        'btnHistoryByDay
        '
        Me.btnHistoryByDay.BackColor = System.Drawing.Color.DarkGray
        Me.btnHistoryByDay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHistoryByDay.ForeColor = System.Drawing.Color.White
        Me.btnHistoryByDay.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnHistoryByDay.Location = New System.Drawing.Point(207, 3)
        Me.btnHistoryByDay.Name = "btnHistoryByDay"
        Me.btnHistoryByDay.Size = New System.Drawing.Size(55, 45)
        Me.btnHistoryByDay.TabIndex = 93
        Me.btnHistoryByDay.Tag = ""
        Me.btnHistoryByDay.Text = "合并"
        Me.btnHistoryByDay.UseVisualStyleBackColor = False
        Me.btnHistoryByDay.Visible = False
        '
        'btnReportMouth
        '
        Me.btnReportMouth.BackColor = System.Drawing.Color.DarkGray
        Me.btnReportMouth.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReportMouth.ForeColor = System.Drawing.Color.White
        Me.btnReportMouth.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnReportMouth.Location = New System.Drawing.Point(105, 3)
        Me.btnReportMouth.Name = "btnReportMouth"
        Me.btnReportMouth.Size = New System.Drawing.Size(96, 45)
        Me.btnReportMouth.TabIndex = 92
        Me.btnReportMouth.Tag = ""
        Me.btnReportMouth.Text = "月报表"
        Me.btnReportMouth.UseVisualStyleBackColor = False
        '
        'btnReportHistory
        '
        Me.btnReportHistory.BackColor = System.Drawing.Color.DarkGray
        Me.btnReportHistory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReportHistory.ForeColor = System.Drawing.Color.White
        Me.btnReportHistory.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnReportHistory.Location = New System.Drawing.Point(3, 3)
        Me.btnReportHistory.Name = "btnReportHistory"
        Me.btnReportHistory.Size = New System.Drawing.Size(96, 45)
        Me.btnReportHistory.TabIndex = 91
        Me.btnReportHistory.Tag = "sql:History"
        Me.btnReportHistory.Text = "历史报表"
        Me.btnReportHistory.UseVisualStyleBackColor = False
        '
        'btnReportExcel
        '
        Me.btnReportExcel.BackColor = System.Drawing.Color.DarkGray
        Me.btnReportExcel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReportExcel.ForeColor = System.Drawing.Color.White
        Me.btnReportExcel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnReportExcel.Location = New System.Drawing.Point(268, 3)
        Me.btnReportExcel.Name = "btnReportExcel"
        Me.btnReportExcel.Size = New System.Drawing.Size(76, 45)
        Me.btnReportExcel.TabIndex = 89
        Me.btnReportExcel.Tag = "Excel:Report"
        Me.btnReportExcel.Text = "Excel"
        Me.btnReportExcel.UseVisualStyleBackColor = False
        Me.btnReportExcel.Visible = False
        '
        'flpReportToolBar
        '
        Me.flpReportToolBar.Controls.Add(Me.btnReportHistory)
        Me.flpReportToolBar.Controls.Add(Me.btnReportMouth)
        Me.flpReportToolBar.Controls.Add(Me.btnHistoryByDay)
        Me.flpReportToolBar.Controls.Add(Me.btnReportExcel)
        Me.flpReportToolBar.Controls.Add(Me.btnOrderTop)
        Me.flpReportToolBar.Controls.Add(Me.btnSaveToHistory)
        Me.flpReportToolBar.Controls.Add(Me.btnReprint)
        Me.flpReportToolBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpReportToolBar.Location = New System.Drawing.Point(0, 0)
        Me.flpReportToolBar.Name = "flpReportToolBar"
        Me.flpReportToolBar.Size = New System.Drawing.Size(814, 52)
        Me.flpReportToolBar.TabIndex = 95
        '
        'btnReprint
        '
        Me.btnReprint.BackColor = System.Drawing.Color.DarkGray
        Me.btnReprint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReprint.ForeColor = System.Drawing.Color.White
        Me.btnReprint.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnReprint.Location = New System.Drawing.Point(534, 3)
        Me.btnReprint.Name = "btnReprint"
        Me.btnReprint.Size = New System.Drawing.Size(55, 45)
        Me.btnReprint.TabIndex = 95
        Me.btnReprint.Tag = "Reprint"
        Me.btnReprint.Text = "重打"
        Me.btnReprint.UseVisualStyleBackColor = False
        Me.btnReprint.Visible = False
        '
        'UcReportToolBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.flpReportToolBar)
        Me.Name = "UcReportToolBar"
        Me.Size = New System.Drawing.Size(814, 52)
        Me.flpReportToolBar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnOrderTop As Button
    Friend WithEvents btnSaveToHistory As Button
    Friend WithEvents btnHistoryByDay As Button
    Friend WithEvents btnReportMouth As Button
    Friend WithEvents btnReportHistory As Button
    Friend WithEvents btnReportExcel As Button
    Friend WithEvents flpReportToolBar As FlowLayoutPanel
    Friend WithEvents btnReprint As Button
End Class
