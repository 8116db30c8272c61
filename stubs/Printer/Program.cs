// Plain stand-in for an ESC/POS network printer (receipt, kitchen, bar): it listens on 127.0.0.1 (--port, default
// 9100) and keeps the bytes of each print job, one connection, as a file job-NNNN.bin in the --out folder.
using System.Net;
using System.Net.Sockets;

int port = 9100;
string outDir = "printer-out";
for (int i = 0; i + 1 < args.Length; i += 2)
{
    if (args[i] == "--port") port = int.Parse(args[i + 1]);
    else if (args[i] == "--out") outDir = args[i + 1];
}
Directory.CreateDirectory(outDir);
var listener = new TcpListener(IPAddress.Loopback, port);
listener.Start();
Console.WriteLine($"Printer stand-in on 127.0.0.1:{port}, jobs to {Path.GetFullPath(outDir)}");
int jobs = Directory.GetFiles(outDir, "job-*.bin").Length;
while (true)
{
    var client = await listener.AcceptTcpClientAsync();
    var file = Path.Combine(outDir, $"job-{Interlocked.Increment(ref jobs):D4}.bin");
    _ = Task.Run(async () =>
    {
        using (client)
        using (var stream = client.GetStream())
        using (var fileStream = File.Create(file + ".part"))
            await stream.CopyToAsync(fileStream);
        File.Move(file + ".part", file);
        Console.WriteLine($"{file}: {new FileInfo(file).Length} bytes");
    });
}
