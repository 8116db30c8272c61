' Displays one order line as a user control with product name, quantity, unit price and remark
' fields. SetItem fills the fields, tags the control and each field with the row number and user
' code, then shows it. InitItem and HideItem clear the text, and HideItem also drops the tags and
' hides the control. Clicks anywhere on it go to ModuleMain.BtnClick.
Imports DORVOLIO.EnumsRes
Imports DORVOLIO.Models.Dto
Imports DORVOLIO.Restaurant

Public Class UcOrderDetails

    Public Sub New()
        InitializeComponent()
        AddHandler MyBase.MouseClick, AddressOf ModuleMain.BtnClick
        AddHandler ProductNameTb.MouseClick, AddressOf ModuleMain.BtnClick
        AddHandler Quantity.MouseClick, AddressOf ModuleMain.BtnClick
        AddHandler UnitPrice.MouseClick, AddressOf ModuleMain.BtnClick
        AddHandler Remark.MouseClick, AddressOf ModuleMain.BtnClick
    End Sub

    Sub InitItem(NO As Integer)
        SuspendLayout()
        Me.Name = "UcOrderDetails" & NO
        ProductNameTb.Text = ""
        Quantity.Text = ""
        UnitPrice.Text = ""
        Remark.Text = ""
        ResumeLayout()
    End Sub
    Sub SetItem(item As ResOrdersDto, NO As Integer, prntype As String)
        SuspendLayout()
        Dim serv As New Rservice
        ' Only names containing "*" with a non-empty prntype are shortened, replacing
        ' item.ProductName with part 1 or part 0. The last-part setting is checked first, so it
        ' wins when both are on.
        If item.ProductName.Contains("*") Then
            If serv.GetConfigBool(ConfigKey.PrintCookTicketOnlyLastPart) AndAlso prntype IsNot Nothing AndAlso prntype.Length > 0 Then
                item.ProductName = serv.GetNamePart(item.ProductName, 1)
            ElseIf serv.GetConfigBool(ConfigKey.PrintCookTicketOnlyFirstPart) AndAlso prntype IsNot Nothing AndAlso prntype.Length > 0 Then
                item.ProductName = serv.GetNamePart(item.ProductName, 0)
            End If
        End If
        ProductNameTb.Text = item.ProductName
        Quantity.Text = FormatNumber(item.Quantity, 0, , , TriState.False)
        UnitPrice.Text = FormatNumber(item.UnitPrice, 2)
        Remark.Text = item.Remark
        ' The action text is appended without a separator, e.g. Remark "" with Action "Cancel" and
        ' PrnQty 3 gives "Cancel x 3".
        Remark.Text += If(item.Action = "", "", item.Action & " x " & FormatNumber(item.PrnQty, 0, , , TriState.False))
        Remark.Visible = Remark.Text.Length > 0

        ' The tag format is btnPopupOrderRemark, then the row number, then the user code, joined
        ' by ":".
        Dim rowTag As String = "btnPopupOrderRemark:" & NO & ":" & item.UserCode
        ProductNameTb.Tag = rowTag
        Quantity.Tag = rowTag
        UnitPrice.Tag = rowTag
        Remark.Tag = rowTag
        MyBase.Tag = rowTag

        MyBase.Visible = True
        ResumeLayout()
    End Sub
    Sub HideItem(NO As Integer)
        Remark.Tag = Nothing
        MyBase.Tag = Nothing

        ' This renames the control with the "flpOrders" prefix, unlike InitItem.
        Me.Name = "flpOrders" & NO
        ProductNameTb.Text = ""
        Quantity.Text = ""
        UnitPrice.Text = ""
        Remark.Text = ""
        MyBase.Visible = False
    End Sub
End Class
