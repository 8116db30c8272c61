' Shows user records in a grid that is built once, on first load, and supports in-place editing,
' deletion and adding users by name, with each change sent to the service. Every refresh masks
' passwords with asterisks. The edit handler therefore treats a masked value as unchanged and
' saves the row without its password. RefreshUserRes sets the grid's DataSource, so it can only
' run once the grid exists.
Imports DORVOLIO.Restaurant
Imports DORVOLIO.Models
Imports DORVOLIO.Models.Dto

Public Class FormUsers
    Dim service As New Rservice
    Dim DgvTaget As DataGridView
    ''' <summary>
    ''' Bound record of the current row, shared by the edit handler and the delete button.
    ''' </summary>
    Dim item As ConfigNameRes
    ''' <summary>
    ''' List from the last refresh; Add checks new names against it for duplicates.
    ''' </summary>
    Dim Users As List(Of ConfigNameRes)

    Private Sub FormUsers_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '全屏幕使用
        TlpMain.Dock = DockStyle.Fill

        '如果Dgv 为空 则初始化表格
        If DgvTaget Is Nothing Then
            DgvTaget = ClassDGV.InitGV("DgvTaget",
                                       False,
                                       Nothing,
                                       Nothing,
                                       G.dpirate,
                                       AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right,
                                       41,
                                       23,
                                       8,
                                       True,
                                       Nothing)

            DgvTaget.Dock = DockStyle.Fill
            TlpMain.Controls.Add(DgvTaget, 0, 0)


            AddHandler DgvTaget.CellEndEdit, Sub()

                                                      item = DgvTaget.CurrentRow.DataBoundItem

                                                      '如果密码没有被修改则不更新
                                                      If If(item.UserPW, "").StartsWith("*") OrElse If(item.UserPW, "").EndsWith("*") Then
                                                          service.UpdateUserResIgnorePassword(item)
                                                      Else
                                                          service.UpdateUserRes(item)
                                                      End If
                                                  End Sub

            ' The grid's columns come from this first binding, so it must run before column 0 is
            ' hidden.
            RefreshUserRes()

            DgvTaget.Columns(0).Visible = False
            DgvTaget.Columns(0).Width = 300
        End If
    End Sub

    Public Sub RefreshUserRes()
        Users = service.GetUserRes
        Users.ForEach(Sub(a)
                          ' Example: "abc" becomes "***"; Nothing becomes an empty string.
                          a.UserPW = "".PadLeft(If(a.UserPW, "").Length, "*"c)
                      End Sub)

        ' Bound through a BindingList so that the cells can be edited; users are added with 新加, not on a new-row line.
        DgvTaget.DataSource = New System.ComponentModel.BindingList(Of ConfigNameRes)(Users) With {.AllowNew = False}
    End Sub
    Private Sub UcCmdButtonDel_Click(sender As Object, e As EventArgs) Handles UcCmdButtonDel.Click
        If MsgBox("确定删除吗?", vbYesNo, "提示") = MsgBoxResult.Yes Then
            ' Checked after confirmation; with no current row nothing is deleted.
            If DgvTaget.CurrentRow Is Nothing Then Exit Sub
            item = DgvTaget.CurrentRow.DataBoundItem
            service.DeleteUser(item.EmployeeID)
            RefreshUserRes()
        End If
    End Sub
    Private Sub UcCmdButtonAdd_Click(sender As Object, e As EventArgs) Handles UcCmdButtonAdd.Click
        Dim userID As String = InputBox("新添用户", "提示")
        Dim exists = From o In Users Select existingID = o.UserID
        ' The duplicate check compares against the refreshed list, exact and case-sensitive.
        If Not String.IsNullOrWhiteSpace(userID) AndAlso Not exists.Contains(userID) Then
            Dim user = New ConfigLite() With {.Username = userID}
            service.AddUser(user)
            RefreshUserRes()
        Else
            If MsgBox("用户名为空或者已存在,请重新输入", vbYesNo, "提示") = MsgBoxResult.Yes Then
                ' Answering Yes reopens the input box by re-running this handler.
                UcCmdButtonAdd.PerformClick()
            End If
        End If

    End Sub
    Private Sub UcCmdButtonClose_Click(sender As Object, e As EventArgs) Handles UcCmdButtonClose.Click
        Me.Close()
    End Sub
End Class
