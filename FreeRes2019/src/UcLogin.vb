' Binds ListBox1UserID to the names returned by service.GetUserNameOnly whenever the control
' loads.
Imports DORVOLIO.Restaurant


Public Class UcLogin
    Dim service As New Rservice

    Private Sub UcLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ListBox1UserID.DataSource = service.GetUserNameOnly
    End Sub
End Class
