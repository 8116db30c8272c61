' OK and Cancel set the public result to True or False and hide the control, so callers read
' result after it hides.
Imports DORVOLIO.Restaurant

Public Class UcDialog
    Public result As Boolean = False
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        result = False
        Hide()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        result = True
        Hide()
    End Sub
End Class
