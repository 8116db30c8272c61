' Edits the product list in a grid bound to a BindingList that GetProducts fills when the form
' loads. Save and delete work on the product bound to the grid's current row. A ProductID of 0
' marks a product that has not been stored yet.
Imports DORVOLIO.Restaurant
Imports DORVOLIO.Models.Restaurant
Imports DORVOLIO.Models
Imports System.ComponentModel

Public Class FormMenuList
    Dim service As New Rservice
    Property Items As BindingList(Of ResProducts) = New BindingList(Of ResProducts)

    Private Sub FormMenuList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ClassDGV.InitGV("DgvProducts", False, Nothing, Nothing, G.dpirate, AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right, 41, 23,
               8, True, DgvProducts)
        ' With AllowNew set to False, the grid offers no blank row for adding products.
        Items = New BindingList(Of ResProducts)(service.GetProducts(False, -1, Nothing, False)) With {.AllowNew = False}
        DgvProducts.DataSource = Items
    End Sub

    Private Sub btn保存_Click(sender As Object, e As EventArgs) Handles btn保存.Click
        If DgvProducts.CurrentRow Is Nothing Then Exit Sub
        Dim model As ResProducts = DgvProducts.CurrentRow.DataBoundItem
        If model Is Nothing Then Exit Sub
        ' When the ID is 0, AddProduct stores the product and its returned ID is written back, so
        ' a second save of the same row edits it instead of adding it again.
        If model.ProductID = 0 Then
            model.ProductID = service.AddProduct(model)
        Else
            service.EditProduct(model)
        End If
    End Sub

    Private Sub btn删除_Click(sender As Object, e As EventArgs) Handles btn删除.Click
        If DgvProducts.CurrentRow Is Nothing Then Exit Sub
        Dim model As ResProducts = DgvProducts.CurrentRow.DataBoundItem
        If model Is Nothing Then Exit Sub
        ' Products that were never stored (ID 0) are not deleted here.
        If model.ProductID = 0 Then Exit Sub
        If MsgBox("你确定删除商品吗?删除后不可恢复.", MsgBoxStyle.YesNo, "询问") = MsgBoxResult.Yes Then
            ' The stored product is deleted first, and only after Yes. Its item is then removed
            ' from the bound list, which removes its grid row.
            service.DeleteProduct(model.ProductID)
            Items.Remove(model)
        End If
    End Sub

    Private Sub FormMenuList_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub btn退出_Click(sender As Object, e As EventArgs) Handles btn退出.Click
        MyBase.Close()
    End Sub

End Class
