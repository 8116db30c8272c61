Imports DORVOLIO.Restaurant

''' <summary>
''' Start-up form of the database connection: TestDbConnection builds G.ConnectionString and G.ConPublic
''' from the settings (colordre is the database server, db the database) and opens the connection once;
''' it throws when the server cannot be reached.
''' </summary>
Public Class FormInit
    Inherits Form

    Sub New()
        Me.Text = "FreeRes2019"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(360, 80)
    End Sub

    Public Sub TestDbConnection()
        If Not String.IsNullOrWhiteSpace(My.Settings.colordre) Then G.serveraddr = My.Settings.colordre
        If Not String.IsNullOrWhiteSpace(My.Settings.db) Then G.dbname = My.Settings.db
        ' Cleared so that the getter builds it again from serveraddr.
        G.ConnectionString = Nothing
        G.ConPublic = New SqlClient.SqlConnection(G.ConnectionString)
        G.ConPublic.Open()
        G.ConPublic.Close()
    End Sub
End Class
