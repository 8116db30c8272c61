' Fills one desk tile from a ResCustomersDto and clears it again. SetItem sets the back color,
' status text, name, total, tooltips and tags, and HideItem hides and blanks the tile. Clicks on
' the three labels and focus changes on the control go to shared handlers in ModuleMain. All three
' labels get the same Tag, so a click on any of them points to the same customer and order.
Imports DORVOLIO.Restaurant


Public Class UcDesk

    Private service As New Rservice()

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        AddHandler DeskName.MouseClick, AddressOf ModuleMain.BtnClick
        AddHandler DeskStatus.MouseClick, AddressOf ModuleMain.BtnClick
        AddHandler DeskTotal.MouseClick, AddressOf ModuleMain.BtnClick

        AddHandler Me.LostFocus, AddressOf ModuleMain.BtnLostFocus
        AddHandler Me.GotFocus, AddressOf ModuleMain.BtnGotFocus

    End Sub
    Dim tt As New ToolTip
    Dim tt2 As New ToolTip
    Dim tt3 As New ToolTip
    Sub SetItem(item As DORVOLIO.Models.Restaurant.ResCustomersDto)
        SuspendLayout()
        ' The order status by its stored name (服务中, 结账中 ...).
        Dim status As String = item.Status?.ToString()

        ' An empty or "White" color falls back to a shade chosen by status; any other value is
        ' parsed as an HTML color string.
        If String.IsNullOrEmpty(item.Color) OrElse item.Color = "White" Then
            Select Case status
                Case ("服务中")
                    Me.BackColor = Color.White
                Case ("结账中")
                    Me.BackColor = Color.LightYellow
                Case Else
                    Me.BackColor = Color.WhiteSmoke
            End Select
        Else
            Me.BackColor = System.Drawing.ColorTranslator.FromHtml(item.Color)
        End If
        DeskStatus.Text = status
        ' The stored status is shown as it is unless the language is en or es and the status is
        ' one of the two known values.
        Select Case S.Language
            Case "en"
                Select Case status
                    Case "结账中"
                        Me.DeskStatus.Text = "Paying"
                    Case "服务中"
                        Me.DeskStatus.Text = "In service"
                End Select
            Case "es"
                Select Case status
                    Case "结账中"
                        Me.DeskStatus.Text = "Pagando"
                    Case "服务中"
                        Me.DeskStatus.Text = "En servicio"
                End Select
        End Select
        ' Only CusGroup 2 adds the OrderID on a second line.
        DeskStatus.Text += If(item.CusGroup = 2, Environment.NewLine & item.OrderID, "")
        DeskName.Text = If(item.ShipCustomerStr IsNot Nothing, item.ShipCustomerStr,
            item.CompanyName)

        tt.SetToolTip(DeskName, String.Format("{0}{1}{2}", item.ShipCustomerInfo,
            Environment.NewLine, item.CusGroupname))

        tt.SetToolTip(DeskStatus, String.Format("{0}{1}{2}{3}{4}", item.Phone, Environment.NewLine,
                      item.CusGroupname, Environment.NewLine, item.ShipCustomerID))

        tt.SetToolTip(DeskTotal, String.Format("{0}{1}{2}{3}{4}", item.Phone, Environment.NewLine,
                      item.CusGroupname, Environment.NewLine, item.ShipCustomerID))

        ' A zero subtotal leaves the label empty instead of showing 0.00.
        If item.SubTotal <> 0 Then
            DeskTotal.Text = FormatNumber(item.SubTotal, 2) & String.Format(" {0}", service.GetConfig(DORVOLIO.EnumsRes.ConfigKey.PrintStrCurrency))
        Else
            DeskTotal.Text = ""
        End If

        ' The Tag has the form flpDesk:CustomerID:OrderID:CompanyName, for example
        ' flpDesk:12:345:Acme.
        DeskName.Tag = "flpDesk:" & item.CustomerID & ":" & item.OrderID & ":" & item.CompanyName
        DeskStatus.Tag = DeskName.Tag
        DeskTotal.Tag = DeskName.Tag

        ResumeLayout()

    End Sub
    ''' <summary>
    ''' Status text and tooltips keep their old values; only the name and total are blanked.
    ''' </summary>
    Sub HideItem(id As Integer)
        Me.Visible = False
        Me.Tag = Nothing
        Me.Name = "flpDesk" & id

        DeskName.Text = ""
        DeskTotal.Text = ""
    End Sub

End Class
