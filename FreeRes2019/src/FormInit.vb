Imports DORVOLIO.Restaurant

''' <summary>
''' Start-up form of the database connection, shown by the application framework before the main form
''' (My Project/ApplicationEvents.vb). TestDbConnection builds G.ConnectionString and G.ConPublic from the
''' settings (colordre is the database server, db the database) and opens the connection once; it throws
''' when the server cannot be reached.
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

    ''' <summary>
    ''' Takes the screen scale, connects, points FreeSql (Startup.connstr) at the same database and
    ''' upgrades its schema, as the DB button of the configuration page does; closes with OK, or with
    ''' Cancel when the database cannot be reached.
    ''' </summary>
    Private Sub FormInit_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        G.dpirate = FormExtensions.GetDisplayScaleFactor(Me)
        Try
            TestDbConnection()
            Startup.connstr = G.ConnectionString
            Startup._fsql = Nothing
            ClassUpdateDB.updateDB()
            DialogResult = DialogResult.OK
        Catch ex As Exception
            MsgBox("请检查数据连接" & vbNewLine & ex.Message)
            DialogResult = DialogResult.Cancel
        End Try
    End Sub
End Class
