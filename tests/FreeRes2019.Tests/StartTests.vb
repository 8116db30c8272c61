Imports System.Windows.Forms
Imports DORVOLIO.Models.Restaurant
Imports DORVOLIO.Restaurant
Imports FreeRes2019.My

''' <summary>The program's start on a new database of the SQL Server stand-in: FormInit, then the main form shown.</summary>
<Collection("Program state"), AnswersEnd>
Public Class StartTests
    <Fact>
    Public Sub TheTablePageListsTheTablesOfTheDatabase()
        Using server As New SqlServerStandIn()
            MySettings.Default.colordre = "127.0.0.1," & server.Port
            Using init As New FormInit
                Assert.Equal(DialogResult.OK, init.ShowDialog())
            End Using
            Dim service As New Rservice
            For Each id In {"1", "2", "3"}
                service.AddCustomer(New ResCustomersLite With {.CustomerID = id, .CompanyName = "Mesa " & id, .CusGroup = 1})
            Next

            OrderJobsProgram.FreshStart()
            Dim form = MyProject.Forms.FormRes
            form.Show()
            Dim desks As IEnumerable(Of String) = Nothing
            Dim until = Date.Now.AddSeconds(60)
            Do
                Application.DoEvents()
                desks = form.flpDesk.Controls.OfType(Of UcDesk)().Where(Function(d) d.Visible).Select(Function(d) d.DeskName.Text).ToList()
            Loop Until Date.Now > until OrElse (desks.Count = 3 AndAlso form.flpPay.Controls.OfType(Of Button)().Any(Function(b) b.Text = "《"))
            form.Close()
            Assert.Equal({"Mesa 1", "Mesa 2", "Mesa 3"}, desks)
        End Using
    End Sub
End Class
