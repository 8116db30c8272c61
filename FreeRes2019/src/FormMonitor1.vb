''' <summary>
''' Kitchen monitor: the dishes of the orders in service still marked for the kitchen (Action "Cook..."),
''' summed by dish and refreshed every second (ClassOrders.init/refreshOrderDetalisMonitor1). FormMonitor2
''' is the pass monitor made from it.
''' </summary>
Public Class FormMonitor1
    Inherits Form

    Friend WithEvents flpOrderDetalis As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .BackColor = Color.Snow, .BorderStyle = BorderStyle.Fixed3D}
    Friend WithEvents Timer1 As New Timer With {.Interval = 1000}

    Sub New()
        Me.Text = "厨房显示器"
        Me.ClientSize = New Size(522, 559)
        Me.Controls.Add(flpOrderDetalis)
    End Sub

    Private Sub FormMonitor1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        initOrderDetalisMonitor1(flpOrderDetalis)
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        refreshOrderDetalisMonitor1(flpOrderDetalis, "Cook")
    End Sub

    Private Sub FormMonitor1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Timer1.Enabled = False
    End Sub
End Class
