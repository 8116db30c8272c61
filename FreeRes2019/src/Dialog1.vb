''' <summary>
''' Modal message box: callers set LabelInfo before ShowDialog, and OK or Cancel closes it with the
''' matching DialogResult.
''' </summary>
Public Class Dialog1

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
