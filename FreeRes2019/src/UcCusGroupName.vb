Imports DORVOLIO.Models.Restaurant
Imports DORVOLIO.Restaurant

''' <summary>
''' One row of the customer-group editor (flpCusGroup, ClassCustomerGroup.CustomerGroupNameEditor_load):
''' a group name and whether its customers pay price 2. Clicking the name filters the customers by the group.
''' Save works in two clicks, as in UcCategoryEdit: the first opens editing, the second saves or deletes.
''' The last row (InitItem) adds a new group.
''' </summary>
Public Class UcCusGroupName
    Inherits UserControl

    ''' <summary>
    ''' An empty ID marks the add row (InitItem), on which btnSave_Click does nothing.
    ''' </summary>
    Public CusGroupNameID As String = ""
    ''' <summary>
    ''' This is the state of the two-click save. It is False after SetItem or a save, and True
    ''' between the first and second click.
    ''' </summary>
    Public isEditing As Boolean
    ''' <summary>
    ''' This is the group the row edits: SetItem replaces it, and InitItem starts a blank one for
    ''' btnAdd_Click.
    ''' </summary>
    Dim item As New DORVOLIO.Models.Restaurant.CusGroupName
    Dim service As New Rservice

    Friend WithEvents LabelCusGroupID As New Label With {.Location = New Point(3, 7), .Size = New Size(24, 20), .ForeColor = Color.DarkGray}
    ''' <summary>
    ''' The label sits over the CusGroupName text box at almost the same place. Hiding the label
    ''' shows the box for typing, and DefaultStyle brings the label back to the front.
    ''' </summary>
    Friend WithEvents LabelCusGroupName As New Label With {.Location = New Point(28, 3), .Size = New Size(120, 26), .TextAlign = ContentAlignment.MiddleLeft, .Cursor = Cursors.Hand, .BackColor = Color.White}
    Friend WithEvents CusGroupName As New TextBox With {.Location = New Point(28, 5), .Size = New Size(120, 24)}
    Friend WithEvents CheckBoxUsePrice2 As New CheckBox With {.Location = New Point(3, 33), .Size = New Size(72, 24), .Text = "Precio 2"}
    Friend WithEvents CheckBoxDel As New CheckBox With {.Location = New Point(75, 33), .Size = New Size(40, 24), .Text = "Del", .Visible = False}
    ''' <summary>
    ''' btnSave and btnAdd share one location, and only one of them is visible at a time.
    ''' </summary>
    Friend WithEvents btnSave As New Button With {.Location = New Point(115, 31), .Size = New Size(33, 28), .Text = "OK", .BackColor = Color.DarkGray, .ForeColor = Color.White, .FlatStyle = FlatStyle.Flat}
    Friend WithEvents btnAdd As New Button With {.Location = New Point(115, 31), .Size = New Size(33, 28), .Text = "+", .BackColor = Color.OrangeRed, .ForeColor = Color.White, .FlatStyle = FlatStyle.Flat, .Visible = False}

    Sub New()
        Me.Size = New Size(155, 62)
        Me.BackColor = Color.White
        Me.BorderStyle = BorderStyle.FixedSingle
        Me.Controls.AddRange({LabelCusGroupName, LabelCusGroupID, CusGroupName, CheckBoxUsePrice2, CheckBoxDel, btnAdd, btnSave})
        ' A click on the name goes to BtnClick with the label's Tag "CusGroupSelect:<id>", e.g.
        ' "CusGroupSelect:3" for group 3.
        AddHandler LabelCusGroupName.MouseClick, AddressOf BtnClick
    End Sub

    Public Sub SetItem(item As DORVOLIO.Models.Restaurant.CusGroupName)
        Me.item = item
        CusGroupNameID = item.CusGroupID.ToString
        Me.Name = "UcCusGroupNameEdit" & CusGroupNameID
        LabelCusGroupID.Text = CusGroupNameID
        LabelCusGroupName.Text = item.CusGroupname
        CusGroupName.Text = item.CusGroupname
        LabelCusGroupName.Tag = "CusGroupSelect:" & CusGroupNameID
        CheckBoxUsePrice2.Checked = item.UsePrice2
        ' Leaves the row out of editing, whatever state a reused control was in.
        DefaultStyle()
    End Sub

    ''' <summary>The row for a new group: only the name, price 2 and the add button.</summary>
    Public Sub InitItem()
        ' With the label hidden, the text box is open for the new name. The empty CusGroupNameID
        ' keeps btnSave inert even if it is shown.
        Me.item = New DORVOLIO.Models.Restaurant.CusGroupName
        CusGroupNameID = ""
        Me.Name = "UcCusGroupNameAdd"
        LabelCusGroupName.Visible = False
        btnSave.Visible = False
        btnAdd.Visible = True
    End Sub

    Private Sub DefaultStyle()
        isEditing = False
        ' The label takes the text box's text, so after a save it shows the name just entered.
        LabelCusGroupName.Text = CusGroupName.Text
        LabelCusGroupName.Visible = True
        LabelCusGroupName.BringToFront()
        btnSave.BackColor = Color.DarkGray
        btnSave.Visible = True
        btnAdd.Visible = False
        CheckBoxDel.Checked = False
        CheckBoxDel.Visible = False
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If CusGroupNameID.Length = 0 Then Exit Sub
        If Not isEditing Then
            ' On the first click, the button turns orange, the label hides to expose the text box,
            ' and the Del box appears.
            isEditing = True
            btnSave.BackColor = Color.OrangeRed
            LabelCusGroupName.Visible = False
            CheckBoxDel.Visible = True
        ElseIf CheckBoxDel.Checked Then
            ' Del is cleared before asking, so cancelling leaves the row still editing but no
            ' longer marked for deletion.
            CheckBoxDel.Checked = False
            Dialog1.LabelInfo.Text = "确认删除项目？"
            If Dialog1.ShowDialog() = DialogResult.OK Then
                service.DeleteCusGroupName(item.CusGroupID)
                BtnClickII("CusGroupNameAdd:Del")
            End If
            ' Disposing the default-instance Dialog1 makes the next use of Dialog1 create a fresh
            ' one.
            Dialog1.Dispose()
        Else
            ' A second click without Del saves the name and price-2 flag, then returns the row to
            ' its normal look.
            item.CusGroupname = CusGroupName.Text
            item.UsePrice2 = CheckBoxUsePrice2.Checked
            service.EditCusGroupName(item)
            DefaultStyle()
        End If
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' An empty name adds nothing.
        If CusGroupName.Text.Length = 0 Then Exit Sub
        item.CusGroupname = CusGroupName.Text
        item.UsePrice2 = CheckBoxUsePrice2.Checked
        service.AddCusGroupName(item)
        ' After the group is stored, BtnClickII gets "CusGroupNameAdd:Add", as a delete sends
        ' "CusGroupNameAdd:Del".
        BtnClickII("CusGroupNameAdd:Add")
    End Sub
End Class
