// Stand-in for the file-transfer server (see TransferServer.cs).
// FileTransferServer.exe [address] [folder] [block size]
using System;
using System.Threading;

namespace FileTransferServer
{
    static class Program
    {
        static void Main(string[] args)
        {
            string address = args.Length > 0 ? args[0] : "tcp://127.0.0.1:5555";
            string folder = args.Length > 1 ? args[1] : "files";
            int blockSize = args.Length > 2 ? int.Parse(args[2]) : 65536;
            int port = new TransferServer(folder, blockSize).start(address);
            Console.WriteLine("FileTransferServer: port " + port + ", blocks in " + folder);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
