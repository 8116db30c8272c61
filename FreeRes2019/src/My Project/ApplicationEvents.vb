Namespace My

    Partial Friend Class MyApplication

        ''' <summary>FormInit connects to the database before the main form (FormRes) is made; without it the program does not start.</summary>
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            e.Cancel = FormInit.ShowDialog() <> DialogResult.OK
            FormInit.Dispose()
        End Sub
    End Class
End Namespace
