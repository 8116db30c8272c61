' Sets up a category button as the "all" entry, the current-order entry or one specific category.
' Each setup assigns the control name, the label text and a tag in the form flpCategory:<suffix>.
Imports DORVOLIO.Models.Restaurant

Public Class UcCategories

#Region " Inicialize-Finalize "

    Sub New()
        InitializeComponent()
        ' Mouse clicks on the label and on the quantity badge both go to the same shared handler.
        AddHandler CategoryName.MouseClick, AddressOf ModuleMain.BtnClick
        AddHandler Quantity.MouseClick, AddressOf ModuleMain.BtnClick
    End Sub

    Sub CategoryAll()

        SuspendLayout()
        Name = "flpCategoryAll"
        CategoryName.Text = "TODOS"
        CategoryName.Tag = "flpCategory:"

        ResumeLayout()

    End Sub

    Sub Thisorder()
        SuspendLayout()
        Name = "flpCategoryThisorder"
        CategoryName.Text = "ESTE PEDIDO"
        CategoryName.Tag = "flpCategory:thisorder"
        ResumeLayout()
    End Sub

    Sub SetItem(item As ResCategoriesOrders)
        SuspendLayout()

        ' A null or zero quantity hides the badge and resets it to "0". A quantity of 3 shows "3".
        If item.Quantity.HasValue AndAlso Not item.Quantity.Value = 0 Then
            Quantity.Text = item.Quantity.ToString
            Quantity.Visible = True
        Else
            Quantity.Text = "0"
            Quantity.Visible = False
        End If

        ' The name and the tag both embed the category ID. ID 5 gives flpCategory5 and
        ' flpCategory:5.
        Name = "flpCategory" & item.CategoryID
        CategoryName.Text = item.CategoryName
        CategoryName.Tag = "flpCategory:" & item.CategoryID

        ResumeLayout()
    End Sub

#End Region

End Class
