Imports DORVOLIO.Models.Restaurant
Imports DORVOLIO.Restaurant

''' <summary>Jobs on a new database of the SQL Server stand-in, joined the way the program joins them.</summary>
<Collection("Program state"), AnswersEnd>
Public Class DatabaseTests
    <Fact>
    Public Sub UpgradeOfANewDatabaseReachesTheFinalVersionAndTheServiceKeepsCategories()
        Using server As New SqlServerStandIn()
            Dim g = GlobalValues.Create()
            g.ConnectionString = server.ConnectionString
            g.ConPublic = New SqlClient.SqlConnection(server.ConnectionString)
            ' Startup._fsql is cleared and connstr is set to this server before any database call.
            Startup._fsql = Nothing
            Startup.connstr = server.ConnectionString

            ' updateDB upgrades the new database, after which the stored Ver must equal verFinal.
            FreeRes2019.ClassUpdateDB.updateDB()
            Dim service As New Rservice
            Assert.Equal(service.verFinal.ToString(), service.GetConfigFromkeyname("Ver"))

            ' Each add, and the delete below, returns 1. LoadCategories then lists Bebidas before
            ' Postres, and PrintGroup is kept.
            Assert.Equal(1L, service.AddCategories(New ResCategories With {.CategoryName = "Bebidas", .PrintGroup = 2}))
            Assert.Equal(1L, service.AddCategories(New ResCategories With {.CategoryName = "Postres", .PrintGroup = 1}))
            Dim listed = service.LoadCategories()
            Assert.Equal({"Bebidas", "Postres"}, listed.Select(Function(c) c.CategoryName))
            Assert.Equal(2, listed(0).PrintGroup)
            Assert.Equal(1L, service.DeleteCategories(listed(0).CategoryID))
            Assert.Equal({"Postres"}, service.LoadCategories().Select(Function(c) c.CategoryName))
        End Using
    End Sub
End Class
