' Search box that passes its text, with single quotes removed, to BtnClickII along with the
' configured function type and its name. Clearing, pressing Enter, or typing (except for
' DeskSerch) triggers a search. On load it shows the optional remark.
Imports DORVOLIO.EnumsRes

Public Class UcSearch

    Public type As BtnFunction = BtnFunction.MenuEditSerch

    Public remark As String = Nothing

    Private Sub btnClean_Click(sender As Object, e As EventArgs) Handles btnClean.Click
        Me.SearchTextBox.Text = ""
        BtnClickII(type, {type.ToString, Me.SearchTextBox.Text.Replace("'", "")})
    End Sub

    Private Sub Search_TextChanged(sender As Object, e As EventArgs) Handles SearchTextBox.TextChanged

        ' DeskSerch searches only on Enter or clear, not on every keystroke.
        If Not type.Equals(BtnFunction.DeskSerch) Then
            BtnClickII(type, {type.ToString, Me.SearchTextBox.Text.Replace("'", "")})
        End If

        If Me.SearchTextBox.Text.Length > 0 Then
        End If
    End Sub

    Private Sub Search_KeyDown(sender As Object, e As KeyEventArgs) Handles SearchTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            BtnClickII(type, {type.ToString, Me.SearchTextBox.Text.Replace("'", "")})
        End If
    End Sub

    Private Sub Me_Load(sender As Object, e As EventArgs) Handles Me.Load
        ForeachPanelControls(Me)

        Me.LabelRemark.Text = remark

        ' A blank or null remark hides the remark panel.
        Me.SplitContainer1.Panel2Collapsed = String.IsNullOrWhiteSpace(remark)

    End Sub

End Class
