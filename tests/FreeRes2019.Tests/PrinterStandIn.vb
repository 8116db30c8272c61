Imports System.IO

''' <summary>
''' Starts the ESC/POS printer stand-in (stubs/Printer, built with the solution) on a free port with a new
''' output folder (Folder); Jobs gives the bytes of each print job received so far, oldest first.
''' </summary>
Public NotInheritable Class PrinterStandIn
    Inherits StandInProgram

    Public Sub New()
        MyBase.New("Printer", "printer-test-", Function(port, folder) $"--port {port} --out ""{folder}""")
        Dim until = Date.Now.AddSeconds(60)
        Do Until Directory.Exists(Folder) OrElse Date.Now > until OrElse process.HasExited
            Threading.Thread.Sleep(100)
        Loop
        Threading.Thread.Sleep(500)
    End Sub

    ''' <summary>The printer setting of this printer, as the program stores it: host:port:columns.</summary>
    Public ReadOnly Property Setting As String
        Get
            Return $"127.0.0.1:{Port}:42"
        End Get
    End Property

    ''' <summary>The jobs received so far, as text (GBK, as the program sends them).</summary>
    Public Function Jobs() As List(Of String)
        Dim gbk = Text.Encoding.GetEncoding(936)
        Return Directory.GetFiles(Folder, "job-*.bin").OrderBy(Function(f) f).Select(Function(f) gbk.GetString(File.ReadAllBytes(f))).ToList()
    End Function

    ''' <summary>Waits (pumping window messages) until at least count jobs have arrived, for up to 30 s.</summary>
    Public Function WaitJobs(count As Integer) As List(Of String)
        Dim until = Date.Now.AddSeconds(30)
        Do While Jobs().Count < count AndAlso Date.Now < until
            Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return Jobs()
    End Function
End Class
