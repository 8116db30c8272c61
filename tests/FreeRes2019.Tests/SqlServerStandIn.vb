Imports System.IO
Imports System.Net.Sockets

''' <summary>
''' Starts the SQL Server stand-in (stubs/SqlServer, built with the solution) on a free port with a new data
''' folder and the program's schema (res_data.sql), as the README's start command does.
''' </summary>
Public NotInheritable Class SqlServerStandIn
    Implements IDisposable

    Private ReadOnly process As Process
    Public ReadOnly Property Port As Integer
    Public ReadOnly Property DataFolder As String

    Public Sub New()
        Port = FreePort()
        DataFolder = Path.Combine(Path.GetTempPath(), "res-test-" & Guid.NewGuid().ToString("N"))
        Dim schema = Path.Combine(RepositoryRoot(), "002_FreeRes2019", "src", "res_data.sql")
        process = Start("SqlServer", $"--port {Port} --data ""{DataFolder}"" --init res_data=""{schema}""")
        Dim until = Date.Now.AddSeconds(60)
        Do
            Try
                Using New TcpClient("127.0.0.1", Port)
                End Using
                Exit Do
            Catch ex As SocketException When Date.Now < until AndAlso Not process.HasExited
                Threading.Thread.Sleep(200)
            End Try
        Loop
    End Sub

    ''' <summary>The connection string of database res_data on this server.</summary>
    Public ReadOnly Property ConnectionString As String
        Get
            Return $"Data Source=127.0.0.1,{Port};Initial Catalog=res_data;User ID=sa;Password=x;Connect Timeout=30"
        End Get
    End Property

    ''' <summary>Nothing: the server runs until the "Program state" tests end (StandIns).</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
