''' <summary>
''' On-screen ticket preview (ClassPrintTicket.打印预览): shows the text of the tickets that are not printed
''' because printing is off, until it is closed.
''' </summary>
Public Class UcLog
    Inherits UserControl

    Friend WithEvents Label1 As New Label With {.AutoSize = True, .Font = New Font(FontFamily.GenericMonospace, 9.0!), .Location = New Point(3, 3)}
    Friend WithEvents PanelText As New Panel With {.Dock = DockStyle.Fill, .AutoScroll = True, .BackColor = Color.White}
    Friend WithEvents btnClose As New Button With {.Dock = DockStyle.Bottom, .Height = 40, .Text = "X", .BackColor = Color.DarkGray, .ForeColor = Color.White, .FlatStyle = FlatStyle.Flat}

    Sub New()
        Me.Size = New Size(420, 600)
        Me.BorderStyle = BorderStyle.FixedSingle
        Me.Visible = False
        PanelText.Controls.Add(Label1)
        Me.Controls.Add(PanelText)
        Me.Controls.Add(btnClose)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Label1.Text = ""
        Me.Visible = False
    End Sub
End Class
