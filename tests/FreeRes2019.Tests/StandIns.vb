Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Starts the stand-in programs of stubs/ (built with the solution). They run until the "Program state" tests
''' end: a closed main form's background work may still reach the database of its test after that test.
''' </summary>
Public Module StandIns
    Private ReadOnly started As New List(Of Process)

    ''' <summary>A TCP port of 127.0.0.1 that is free now.</summary>
    Public Function FreePort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        FreePort = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
    End Function

    ''' <summary>The folder of FreeRes2019.sln.</summary>
    Public Function RepositoryRoot() As String
        Dim root = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(root, "FreeRes2019.sln"))
            root = Path.GetDirectoryName(root)
        Loop
        Return root
    End Function

    ''' <summary>Starts stubs/NAME/bin/Debug/net10.0/NAME.dll with the arguments.</summary>
    Public Function Start(name As String, arguments As String) As Process
        Dim dll = Path.Combine(RepositoryRoot(), "stubs", name, "bin", "Debug", "net10.0", name & ".dll")
        ' Their output is read and dropped, so that it does not bury the test host's own.
        Dim p = Process.Start(New ProcessStartInfo("dotnet", $"""{dll}"" {arguments}") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        p.BeginOutputReadLine()
        p.BeginErrorReadLine()
        Return Track(p)
    End Function

    ''' <summary>Waits (60 s at most) until 127.0.0.1:port takes connections, or the process that should listen there has
    ''' exited.</summary>
    Public Sub WaitForPort(port As Integer, listener As Process)
        Dim until = Date.Now.AddSeconds(60)
        Do
            Try
                Using New TcpClient("127.0.0.1", port)
                End Using
                Exit Do
            Catch ex As SocketException When Date.Now < until AndAlso Not listener.HasExited
                Threading.Thread.Sleep(200)
            End Try
        Loop
    End Sub

    ''' <summary>Stops the process with the stand-ins.</summary>
    Public Function Track(p As Process) As Process
        SyncLock started
            started.Add(p)
        End SyncLock
        Return p
    End Function

    ''' <summary>Stops every stand-in started.</summary>
    Public Sub StopAll()
        SyncLock started
            For Each p In started
                If Not p.HasExited Then p.Kill()
                p.WaitForExit(5000)
            Next
            started.Clear()
        End SyncLock
    End Sub
End Module

''' <summary>
''' A stand-in program of stubs/ (built with the solution) started on a free port with a new folder of its own.
''' </summary>
Public MustInherit Class StandInProgram
    Implements IDisposable

    Protected ReadOnly process As Process
    Public ReadOnly Property Port As Integer
    ''' <summary>The folder of its files (the server's data, the printer's jobs), new at its start.</summary>
    Public ReadOnly Property Folder As String

    ''' <summary>Starts stubs/NAME with the arguments made of its port and folder (the folder named prefix and a new
    ''' GUID, in the temporary folder).</summary>
    Protected Sub New(name As String, folderPrefix As String, arguments As Func(Of Integer, String, String))
        Port = FreePort()
        Folder = Path.Combine(Path.GetTempPath(), folderPrefix & Guid.NewGuid().ToString("N"))
        process = Start(name, arguments(Port, Folder))
    End Sub

    ''' <summary>Nothing: the stand-in runs until the "Program state" tests end (StandIns).</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

''' <summary>Stops the stand-ins once the "Program state" tests are over.</summary>
Public NotInheritable Class StandInsStopper
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        StopAll()
        ' The forms still open (a failed test's) are closed and everything let go finalized before the test host
        ' ends, not by Mono's drawing library during its exit.
        For Each f In Windows.Forms.Application.OpenForms.OfType(Of Windows.Forms.Form)().ToList()
            f.Close()
        Next
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub
End Class

<CollectionDefinition("Program state")>
Public Class ProgramStateCollection
    Implements ICollectionFixture(Of StandInsStopper)
End Class
