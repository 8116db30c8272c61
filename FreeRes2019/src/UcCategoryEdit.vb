''' <summary>
''' A row control that shows one menu category and lets the user add, edit or delete it through the
''' service. SetItem loads a category into the fields and label, and DefaultStyle, EditingStyle,
''' AddStyle and BlankStyle switch which controls are visible. The save button works in two steps:
''' the first press enters edit mode, and the next press either saves the edits or asks to confirm a
''' delete. The shared state is isEditing and CategoryID, and after a delete or an add,
''' ModuleMain.BtnClickII is called with a tag string.
''' </summary>
Public Class UcCategoryEdit
    Public isEditing As Boolean
    Public CategoryID As Integer

    Dim service As New DORVOLIO.Restaurant.Rservice
    Public item As New DORVOLIO.Models.Restaurant.ResCategories
    Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()


        ' 在 InitializeComponent() 调用之后添加任何初始化。

        AddHandler Me.LabelCategoryName.MouseClick, AddressOf ModuleMain.BtnClick
    End Sub
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' A CategoryID of 0 means no category is loaded, since BlankStyle sets it to 0. In that
        ' case, or when the name is empty, pressing save does nothing, not even entering edit
        ' mode.
        If CategoryID = 0 OrElse CategoryName.Text.Length = 0 Then
            Exit Sub
        End If
        If isEditing Then
            If CheckBoxDel.Checked Then

                ' The delete box is cleared before the prompt. A later press while still in edit
                ' mode then saves edits instead of asking to delete again.
                CheckBoxDel.Checked = False
                CheckBoxDel.Visible = False
                Dialog1.LabelInfo.Text = "确认删除项目？"
                If Dialog1.ShowDialog() = DialogResult.OK Then
                    service.DeleteCategories(CategoryID)
                    ModuleMain.BtnClickII("CategoryDel:")
                End If
                Dialog1.Dispose()
            Else

                ' These fields are written onto the item object kept from SetItem, so any property
                ' not set here keeps its loaded value.
                item.CategoryID = CategoryID
                item.CategoryName = CategoryName.Text
                item.PrintCookTicket = CheckBoxCook.Checked
                item.PrintCookTicket2 = CheckBoxBar.Checked
                item.PrintCookTicketII = CheckBoxCookII.Checked
                item.PrintGroup = Convert.ToInt32(PrintGroup.Value)
                service.EditCategories(item)
                ' DefaultStyle copies the typed name into the label and leaves edit mode.
                DefaultStyle()
            End If

        Else
            EditingStyle()
        End If
    End Sub
    ''' <summary>
    ''' Add mode hides the save button and the name label so only the inputs and btnAdd remain.
    ''' </summary>
    Public Sub AddStyle()
        btnAdd.Visible = True
        btnAdd.Tag = "CategoryAdd:Add"
        btnSave.Visible = False
        Me.LabelCategoryName.Visible = False

    End Sub
    Public Sub EditingStyle()
        isEditing = True
        btnSave.BackColor = System.Drawing.Color.OrangeRed

        LabelCategoryName.Visible = False
        CheckBoxDel.Visible = True
    End Sub
    Public Sub BlankStyle()
        btnAdd.Tag = ""
        Me.LabelCategoryID.Text = ""
        CategoryID = 0
        Me.CategoryName.Text = ""
        Me.LabelCategoryName.Tag = ""
        CheckBoxCook.Checked = False
        CheckBoxBar.Checked = False
        CheckBoxCookII.Checked = False
        DefaultStyle()
    End Sub
    ''' <summary>
    ''' Display mode: it resets isEditing and the delete box and makes the whole control visible.
    ''' </summary>
    Public Sub DefaultStyle()
        btnAdd.Tag = ""
        Me.LabelCategoryName.Text = Me.CategoryName.Text
        isEditing = False
        btnSave.Visible = True
        btnSave.BackColor = System.Drawing.Color.DarkGray
        LabelCategoryName.Visible = True

        CheckBoxDel.Visible = False
        btnAdd.Visible = False
        CheckBoxDel.Checked = False
        Me.Visible = True
    End Sub
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        If CategoryName.Text.Length = 0 Then
            Exit Sub
        End If

        item.CategoryName = CategoryName.Text
        item.PrintCookTicket = CheckBoxCook.Checked
        item.PrintCookTicket2 = CheckBoxBar.Checked
        item.PrintCookTicketII = CheckBoxCookII.Checked
        item.PrintGroup = Convert.ToInt32(PrintGroup.Value)
        service.AddCategories(item)
        DefaultStyle()
        ' DefaultStyle runs first, then the "CategoryAdd:" tag is passed on.
        ModuleMain.BtnClickII("CategoryAdd:")
    End Sub

    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.LabelCategoryName.BringToFront()
        ModuleMain.ForeachPanelControls(Me)
    End Sub

    Public Sub SetItem(item As DORVOLIO.Models.Restaurant.ResCategories)

        Me.SuspendLayout()
        Me.item = item
        ' DefaultStyle runs before the new values are loaded, so the label it fills from the old
        ' text box is then overwritten from the record.
        DefaultStyle()
        ' Category 7 gives the name "UcCategoryEdit7", so each row's name differs by ID.
        Me.Name = "UcCategoryEdit" & item.CategoryID

        Me.LabelCategoryID.Text = item.CategoryID
        CategoryID = item.CategoryID
        Me.LabelCategoryName.Text = item.CategoryName
        Me.CategoryName.Text = item.CategoryName
        ' A null flag reads as False.
        Me.CheckBoxCook.Checked = item.PrintCookTicket.GetValueOrDefault
        CheckBoxBar.Checked = item.PrintCookTicket2.GetValueOrDefault
        CheckBoxCookII.Checked = item.PrintCookTicketII.GetValueOrDefault
        ' Only a positive group replaces the control's value. A null or 0 group leaves whatever
        ' value it already showed.
        If item.PrintGroup.GetValueOrDefault > 0 Then
            PrintGroup.Value = item.PrintGroup.GetValueOrDefault
        End If

        ' For category 7 the Tag becomes "CategoryEditSelect:7". Clicks on this label go to
        ' ModuleMain.BtnClick, which the constructor attaches.
        Me.LabelCategoryName.Tag = "CategoryEditSelect:" & item.CategoryID

        Me.ResumeLayout()
    End Sub


End Class
