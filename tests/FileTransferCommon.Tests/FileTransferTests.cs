using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using FileTransferCommon;
using FileTransferServer;
using Xunit;
using Errors = FileTransferCommon.FileTransferException.ErrorCodes;

// The FileTransfer client against the stand-in server on a free loopback port.
public class FileTransferTests : IDisposable
{
    const int BlockSize = 1000;
    readonly string dir = Path.Combine(Path.GetTempPath(), "ft-" + Guid.NewGuid().ToString("N"));
    readonly TransferServer server;
    readonly string host;
    readonly FileTransfer ft;

    public FileTransferTests()
    {
        foreach (string sub in new[] { "server", "download", "temp" })
            Directory.CreateDirectory(Path.Combine(dir, sub));
        server = new TransferServer(Path.Combine(dir, "server"), BlockSize);
        host = "tcp://127.0.0.1:" + server.start("tcp://127.0.0.1");
        ft = Client("user");
    }

    public void Dispose()
    {
        server.stop();
        Directory.Delete(dir, true);
    }

    FileTransfer Client(string user, byte[] signatureKey = null)
    {
        return new FileTransfer(host, user, Path.Combine(dir, "download"), Path.Combine(dir, "temp"),
            Path.Combine(dir, user + ".db"), signatureKey, null);
    }

    static ActionResults Wait(FileAction action)
    {
        action.WaitForCompletion();
        return action.GetActionResults();
    }

    static T Result<T>(FileAction action)
    {
        ActionResults results = Wait(action);
        Assert.True(results.Success, action.GetType().Name + ": " + (Errors)results.ErrorCode + " " + results.ErrorMessage);
        return (T)results.Result;
    }

    FileInfo Sample(string name, int size)
    {
        byte[] data = new byte[size];
        new Random(size).NextBytes(data);
        string path = Path.Combine(dir, name);
        File.WriteAllBytes(path, data);
        return new FileInfo(path);
    }

    int Upload(FileInfo file, string customData = "")
    {
        int fileId = Result<StartUploadResponseParameters>(ft.startUpload(file, customData, 0)).fileId;
        Assert.Equal(2, Result<UploadBlockResponseParameters>(ft.uploadBlocks(fileId)).fileStatus);
        return fileId;
    }

    [Fact]
    public void ServerTimeIsTakenAtStartAndNoServerStopsTheConstructor()
    {
        Assert.InRange(ft.getRequestTimestamp() - DateTime.Now.Ticks, -TimeSpan.TicksPerSecond, TimeSpan.TicksPerSecond);

        TcpListener free = new TcpListener(IPAddress.Loopback, 0);
        free.Start();
        int port = ((IPEndPoint)free.LocalEndpoint).Port;
        free.Stop();
        FileTransferException e = Assert.Throws<FileTransferException>(() => new FileTransfer("tcp://127.0.0.1:" + port, "user",
            Path.Combine(dir, "download"), Path.Combine(dir, "temp"), Path.Combine(dir, "none.db"), null, null));
        Assert.Equal(Errors.CouldNotGetInitialTimestamp, e.Error);
    }

    [Fact]
    public void UploadSendsTheFileInBlocks()
    {
        FileInfo file = Sample("upload.bin", 3500);
        StartUploadResponseParameters started = Result<StartUploadResponseParameters>(ft.startUpload(file, "asiakas 7", 0));
        Assert.Equal(4, started.numberOfBlocks);
        Assert.Equal(1, Result<FileStatusResponseParameters>(ft.getFileStatus(started.fileId)).fileStatus);

        Assert.Equal(2, Result<UploadBlockResponseParameters>(ft.uploadBlocks(started.fileId)).fileStatus);
        FileStatusResponseParameters status = Result<FileStatusResponseParameters>(ft.getFileStatus(started.fileId));
        Assert.Equal(new object[] { 2, 3500L, BlockSize, "upload.bin", "asiakas 7", 0 },
            new object[] { status.fileStatus, status.fileSize, status.blockSize, status.fileName, status.customData, status.missingBlockIds.Length });
        byte[] stored = Enumerable.Range(0, 4).SelectMany(i => File.ReadAllBytes(Path.Combine(dir, "server", started.fileId.ToString(), i.ToString()))).ToArray();
        Assert.Equal(File.ReadAllBytes(file.FullName), stored);
        Assert.Null(ft.FileDatabase.getTransfer(started.fileId));
    }

    [Fact]
    public void DownloadGivesBackTheUploadedBytes()
    {
        FileInfo file = Sample("down.bin", 2500);
        int fileId = Upload(file);

        Assert.Equal(3, Result<StartDownloadResponseParameters>(ft.startDownload(fileId)).numberOfBlocks);
        FileInfo blocks = Result<FileInfo>(ft.downloadBlocks(fileId));
        Assert.Equal(Path.Combine(dir, "download", "down.bin"), blocks.FullName);
        Assert.Equal(File.ReadAllBytes(file.FullName), File.ReadAllBytes(blocks.FullName));
        Assert.Empty(Directory.GetFiles(Path.Combine(dir, "temp")));

        File.Delete(blocks.FullName);
        FileInfo full = Result<FileInfo>(ft.downloadFullFile(fileId));
        Assert.Equal(File.ReadAllBytes(file.FullName), File.ReadAllBytes(full.FullName));
    }

    [Fact]
    public void BlockWhoseShaDoesNotMatchIsRefused()
    {
        int fileId = Upload(Sample("bad.bin", 2500));
        string block = Path.Combine(dir, "server", fileId.ToString(), "1");
        byte[] data = File.ReadAllBytes(block);
        data[0] ^= 0xFF;
        File.WriteAllBytes(block, data);

        Result<StartDownloadResponseParameters>(ft.startDownload(fileId));
        ActionResults blocks = Wait(ft.downloadBlocks(fileId));
        Assert.False(blocks.Success);
        Assert.Equal((int)Errors.InvalidBlockSHA, blocks.ErrorCode);
        Assert.False(File.Exists(Path.Combine(dir, "download", "bad.bin")));

        ActionResults full = Wait(ft.downloadFullFile(fileId));
        Assert.Equal((int)Errors.InvalidFileSHA, full.ErrorCode);
    }

    [Fact]
    public void FileListFiltersByStatusAndCustomData()
    {
        int first = Upload(Sample("a.bin", 10), "laskut 2026");
        int second = Upload(Sample("b.bin", 1500), "kuvat");
        int incomplete = Result<StartUploadResponseParameters>(ft.startUpload(Sample("c.bin", 1500), "kuvat", 0)).fileId;
        Result<StartUploadResponseParameters>(Client("other").startUpload(Sample("d.bin", 5), "", 0));

        Assert.Equal(new[] { first, second, incomplete }, Result<FileListResponseParameters>(ft.getFileList(0, "")).fileIds);
        Assert.Equal(new[] { second, incomplete }, Result<FileListResponseParameters>(ft.getFileList(0, "kuvat")).fileIds);
        Assert.Equal(new[] { incomplete }, Result<FileListResponseParameters>(ft.getFileList(1, "")).fileIds);
    }

    [Fact]
    public void DeleteRemovesTheFile()
    {
        int fileId = Upload(Sample("del.bin", 1200));
        Assert.Equal(0, Result<DeleteFileResponseParameters>(ft.deleteFile(fileId)).fileStatus);

        Assert.Equal(0, Result<FileStatusResponseParameters>(ft.getFileStatus(fileId)).fileStatus);
        Assert.Empty(Result<FileListResponseParameters>(ft.getFileList(0, "")).fileIds);
        Assert.False(Directory.Exists(Path.Combine(dir, "server", fileId.ToString())));
    }

    [Fact]
    public void UserStatusCountsTheUsersFiles()
    {
        Upload(Sample("u1.bin", 1200));
        Upload(Sample("u2.bin", 300));
        UserStatusResponseParameters status = Result<UserStatusResponseParameters>(ft.getUserStatus());
        Assert.Equal(2, status.numberOfFiles);
        Assert.Equal(1500L, status.usedStorageSpace);
        Assert.Equal(TransferServer.StorageSpace - 1500, status.storageSpaceLeft);
    }

    [Fact]
    public void CreatedUserMustSignWithItsKey()
    {
        FileTransfer owner = Client("signed", new byte[] { 1, 2, 3, 4 });
        Result<CreateUserResponseParameters>(owner.createUser());
        Result<UserStatusResponseParameters>(owner.getUserStatus());

        ActionResults other = Wait(Client("signed", new byte[] { 9, 9 }).getUserStatus());
        Assert.False(other.Success);
        Assert.Equal((int)Errors.InvalidSignature, other.ErrorCode);
    }

    [Fact]
    public void CancelledUploadGoesOnFromTheDatabase()
    {
        FileInfo file = Sample("big.bin", 200 * BlockSize);
        int fileId = Result<StartUploadResponseParameters>(ft.startUpload(file, "", 0)).fileId;
        List<FileTransfer.RunningActionsChangedEventArgs> changes = new List<FileTransfer.RunningActionsChangedEventArgs>();
        ft.RunningActionsChanged += (s, e) => { lock (changes) changes.Add((FileTransfer.RunningActionsChangedEventArgs)e); };

        ActionUploadBlocks upload = ft.uploadBlocks(fileId);
        // The live list, read under the lock that the client takes when it adds or removes an action.
        lock (ft.getRunningActions())
            Assert.Contains(upload, ft.getRunningActions());
        ft.cancelRunningActions(true);
        Assert.Equal((int)Errors.ActionCancelled, upload.GetActionResults().ErrorCode);
        for (int i = 0; i < 100 && ft.getNumberOfRunningActions() > 0; i++)
            System.Threading.Thread.Sleep(50);
        Assert.Equal(0, ft.getNumberOfRunningActions());
        lock (changes)
            Assert.Equal(new[] { true, false }, changes.Where(c => c.Action == upload).Select(c => c.Added));
        Assert.Equal(1, Result<FileStatusResponseParameters>(ft.getFileStatus(fileId)).fileStatus);

        // A new client with the same database file finishes the upload.
        Assert.Equal(2, Result<UploadBlockResponseParameters>(Client("user").uploadBlocks(fileId)).fileStatus);
    }
}
