' Handles a click on the update button by starting an online update that reports progress on the
' download progress bar.
Imports Models
Imports MiniExcelLibs
Imports Newtonsoft.Json
Imports Print.Printer
Imports Res.PrintServer
Imports csZXing

Partial Public Class FormRes
    Inherits System.Windows.Forms.Form

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        UpdateOnline(False, ProgressBarDownload)
    End Sub
End Class
