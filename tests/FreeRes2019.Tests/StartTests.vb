Imports System.IO
Imports System.Windows.Forms
Imports DORVOLIO.Models.Restaurant
Imports DORVOLIO.Restaurant

''' <summary>The program's start on a new database of the SQL Server stand-in: FormInit, then the main form shown.</summary>
<Collection("Program state"), AnswersEnd>
Public Class StartTests
    <Fact>
    Public Sub TheTablePageListsTheTablesOfTheDatabase()
        Using server As New SqlServerStandIn()
            Dim desks As IEnumerable(Of String) = Nothing
            Dim form = OrderJobsProgram.StartOn(server,
                Sub()
                    Dim service As New Rservice
                    For Each id In {"1", "2", "3"}
                        service.AddCustomer(New ResCustomersLite With {.CustomerID = id, .CompanyName = "Mesa " & id, .CusGroup = 1})
                    Next
                End Sub,
                Function(f)
                    desks = f.flpDesk.Controls.OfType(Of UcDesk)().Where(Function(d) d.Visible).Select(Function(d) d.DeskName.Text).ToList()
                    Return desks.Count = 3 AndAlso f.flpPay.Controls.OfType(Of Button)().Any(Function(b) b.Text = "《")
                End Function, 60)
            form.Close()
            Assert.Equal({"Mesa 1", "Mesa 2", "Mesa 3"}, desks)
        End Using
    End Sub

    <Fact>
    Public Sub ASettingsFileCutShortGivesWayToTheDefaults()
        ' A copy of the program whose local settings file (FreeRes2019.exe.ini) a write left cut short.
        Dim folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        For Each f In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            File.Copy(f, Path.Combine(folder, Path.GetFileName(f)))
        Next
        File.Delete(Path.Combine(folder, "FreeRes2019.exe.user.ini"))
        Dim ini = Path.Combine(folder, "FreeRes2019.exe.ini")
        File.WriteAllText(ini, "{""SplitOrderDistance"":71,""tsc")
        Dim program = Track(Process.Start(New ProcessStartInfo("mono", $"""{Path.Combine(folder, "FreeRes2019.exe")}""") With {.UseShellExecute = False}))
        ' The start goes on and writes the defaults over the file.
        Assert.True(OrderJobsProgram.WaitFor(Function() File.ReadAllText(ini).Contains("""tscW"":40"), 60))
        Assert.False(program.HasExited)
        program.Kill()
    End Sub
End Class
