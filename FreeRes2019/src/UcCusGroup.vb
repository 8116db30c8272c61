Imports DORVOLIO.Models.Restaurant

''' <summary>
''' One button of the customer-group filter above the tables (flpCusGroup0, ClassCustomerGroup): its Tag
''' "CusGroupSelect:&lt;group&gt;" or "CusGroupSelect:All" goes to BtnClick.
''' </summary>
Public Class UcCusGroup
    Inherits UserControl

    Friend WithEvents btnCusGroup As New Button With {.Dock = DockStyle.Fill, .BackColor = Color.White, .FlatStyle = FlatStyle.Flat}

    Sub New()
        Me.Margin = New Padding(1)
        Me.Controls.Add(btnCusGroup)
        AddHandler btnCusGroup.Click, AddressOf BtnClick
    End Sub

    ''' <summary>The first button, showing every group.</summary>
    Public Sub ItemAll()
        Me.Name = "UcCusGroup0"
        btnCusGroup.Text = "TODOS"
        btnCusGroup.Tag = "CusGroupSelect:All"
    End Sub

    ''' <summary>An empty slot, filled later by SetItem.</summary>
    Public Sub InitItem(index As Integer)
        Me.Name = "UcCusGroup" & index
        btnCusGroup.Text = ""
        btnCusGroup.Tag = Nothing
    End Sub

    Public Sub SetItem(item As CustomerGroupDto)
        Me.Tag = item
        btnCusGroup.Text = item.CusGroupname
        btnCusGroup.Tag = "CusGroupSelect:" & item.CusGroup
        Me.Visible = True
    End Sub

    ''' <summary>A slot left over from a longer list: hidden, kept for reuse.</summary>
    Public Sub HideItem(index As Integer)
        Me.Name = "UcCusGroup" & index
        btnCusGroup.Text = ""
        Me.Visible = False
    End Sub
End Class
