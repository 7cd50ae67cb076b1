// Example of the FileTransferCommon client against a file-transfer server (such as the
// stand-in FileTransferServer.exe): uploads a file, lists the server's files, downloads the
// file back into download/, compares the bytes and deletes the file on the server.
// FileTransferExample.exe <server address> <file>
using System;
using System.IO;
using System.Linq;
using FileTransferCommon;

namespace FileTransferExample
{
    static class Program
    {
        static object run(FileAction action)
        {
            action.WaitForCompletion();
            ActionResults results = action.GetActionResults();
            if (!results.Success)
                throw new Exception(action.GetType().Name + ": " + (FileTransferException.ErrorCodes)results.ErrorCode + " " + results.ErrorMessage);
            return results.Result;
        }

        static int Main(string[] args)
        {
            Directory.CreateDirectory("download");
            Directory.CreateDirectory("temp");
            FileTransfer ft = new FileTransfer(args[0], "example", "download", "temp", "transfers.db", null, null);
            FileInfo file = new FileInfo(args[1]);

            int fileId = ((StartUploadResponseParameters)run(ft.startUpload(file, "example", 0))).fileId;
            run(ft.uploadBlocks(fileId));
            Console.WriteLine("uploaded " + file.Name + " as file " + fileId);

            int[] ids = ((FileListResponseParameters)run(ft.getFileList(0, ""))).fileIds;
            Console.WriteLine("files on the server: " + string.Join(", ", ids));

            run(ft.startDownload(fileId));
            FileInfo downloaded = (FileInfo)run(ft.downloadBlocks(fileId));
            bool same = File.ReadAllBytes(downloaded.FullName).SequenceEqual(File.ReadAllBytes(file.FullName));
            Console.WriteLine("downloaded " + downloaded.FullName + (same ? ": same bytes" : ": DIFFERENT bytes"));

            run(ft.deleteFile(fileId));
            Console.WriteLine("deleted file " + fileId);
            return same ? 0 : 1;
        }
    }
}
