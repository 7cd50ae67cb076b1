using System;
using System.Linq;
using FileTransferCommon;
using Xunit;

// The packets of the protocol: every parameter class read back from its own bytes.
public class ParameterTests
{
    static readonly byte[] Sha = Enumerable.Range(1, 20).Select(i => (byte)i).ToArray();

    static byte[] Send(CommonRequestParameters request, byte[] key = null)
    {
        return request.toByteArray("käyttäjä", 123456789L, key);
    }

    [Fact]
    public void RequestsRoundTrip()
    {
        byte[] key = { 5, 6, 7 };
        byte[] data = Send(new StartUploadRequestParameters(3500L, 1, Sha, "tiedosto.txt", "ä custom"), key);
        Assert.Equal(FileTransfer.RequestHeaderLength + 8 + 4 + 20 + 4 + 12 + 4 + 9, data.Length);
        StartUploadRequestParameters start = new StartUploadRequestParameters(data);
        Assert.Equal(new object[] { 0, 123456789L, "käyttäjä", 3500L, 1, "tiedosto.txt", 12, "ä custom", 9 },
            new object[] { start.command, start.timestamp, start.user, start.fileSize, start.encryptionMode, start.fileName,
                start.fileNameLength, start.customData, start.customDataLength });
        Assert.Equal(Sha, start.fileSHA);
        Assert.True(CommonRequestParameters.checkSignature(data, key));
        Assert.False(CommonRequestParameters.checkSignature(data, new byte[] { 5, 6 }));

        UploadBlockRequestParameters block = new UploadBlockRequestParameters(Send(new UploadBlockRequestParameters(4, 2, Sha, new byte[] { 9, 8, 7 })));
        Assert.Equal(new object[] { 1, 4, 2, 3 }, new object[] { block.command, block.fileId, block.blockId, block.fileDataLength });
        Assert.Equal(new byte[] { 9, 8, 7 }, block.fileData);
        Assert.Equal(Sha, block.blockSHA);

        Assert.Equal(3, new UserStatusRequestParameters(Send(new UserStatusRequestParameters())).command);
        Assert.Equal(10, new GetTimeRequestParameters(Send(new GetTimeRequestParameters())).command);
        Assert.Equal(6, new FileStatusRequestParameters(Send(new FileStatusRequestParameters(6))).fileId);
        Assert.Equal(6, new StartDownloadRequestParameters(Send(new StartDownloadRequestParameters(6))).fileId);
        Assert.Equal(6, new DownloadFileRequestParameters(Send(new DownloadFileRequestParameters(6))).fileId);
        Assert.Equal(6, new DeleteFileRequestParameters(Send(new DeleteFileRequestParameters(6))).fileId);
        DownloadBlockRequestParameters down = new DownloadBlockRequestParameters(Send(new DownloadBlockRequestParameters(6, 3)));
        Assert.Equal(new[] { 5, 6, 3 }, new[] { down.command, down.fileId, down.blockId });
        FileListRequestParameters list = new FileListRequestParameters(Send(new FileListRequestParameters(2, "kuvat")));
        Assert.Equal(new object[] { 7, 2, "kuvat" }, new object[] { list.command, list.fileStatus, list.customQuery });
        CreateUserRequestParameters user = new CreateUserRequestParameters();
        user.signatureKey = key;
        Assert.Equal(key, new CreateUserRequestParameters(Send(user)).signatureKey);
    }

    [Fact]
    public void ResponsesRoundTrip()
    {
        byte[] data = new FileStatusResponseParameters(1, 2, 3000L, 1000, 99L, "nimi.pdf", new[] { 0, 2 }, "data").toByteArray();
        Assert.Equal(FileTransfer.ResponseHeaderLength + 4 + 4 + 8 + 4 + 8 + 4 + 8 + 4 + 8 + 4 + 4, data.Length);
        FileStatusResponseParameters status = new FileStatusResponseParameters(data);
        Assert.Equal(new object[] { 0, 1, 2, 3000L, 1000, 99L, "nimi.pdf", 2, "data" },
            new object[] { status.errorCode, status.fileStatus, status.encryptionMode, status.fileSize, status.blockSize,
                status.timestamp, status.fileName, status.missingBlocksCount, status.customData });
        Assert.Equal(new[] { 0, 2 }, status.missingBlockIds);

        StartUploadResponseParameters start = new StartUploadResponseParameters(new StartUploadResponseParameters(5, 1000, 4).toByteArray());
        Assert.Equal(new[] { 5, 1000, 4 }, new[] { start.fileId, start.blockSize, start.numberOfBlocks });
        Assert.Equal(2, new UploadBlockResponseParameters(new UploadBlockResponseParameters(2).toByteArray()).fileStatus);
        Assert.Equal(77L, new GetTimeResponseParameters(new GetTimeResponseParameters(77L).toByteArray()).timestamp);
        UserStatusResponseParameters user = new UserStatusResponseParameters(new UserStatusResponseParameters(3, 10L, 20L).toByteArray());
        Assert.Equal(new object[] { 3, 10L, 20L }, new object[] { user.numberOfFiles, user.usedStorageSpace, user.storageSpaceLeft });
        StartDownloadResponseParameters download = new StartDownloadResponseParameters(
            new StartDownloadResponseParameters(3000L, 1000, 3, Sha, "nimi.pdf", "data").toByteArray());
        Assert.Equal(new object[] { 3000L, 1000, 3, "nimi.pdf", "data" },
            new object[] { download.fileSize, download.blockSize, download.numberOfBlocks, download.fileName, download.customData });
        Assert.Equal(Sha, download.fileSHA);
        DownloadBlockResponseParameters block = new DownloadBlockResponseParameters(new DownloadBlockResponseParameters(Sha, new byte[] { 1, 2 }).toByteArray());
        Assert.Equal(Sha, block.blockSHA);
        Assert.Equal(new byte[] { 1, 2 }, block.fileData);
        DownloadFileResponseParameters file = new DownloadFileResponseParameters(new DownloadFileResponseParameters(Sha, "a.txt", new byte[] { 3 }).toByteArray());
        Assert.Equal(new object[] { "a.txt", 1 }, new object[] { file.fileName, file.fileDataLength });
        Assert.Equal(new[] { 4, 8 }, new FileListResponseParameters(new FileListResponseParameters(new[] { 4, 8 }).toByteArray()).fileIds);
        Assert.Equal(3, new DeleteFileResponseParameters(new DeleteFileResponseParameters(3).toByteArray()).fileStatus);

        UserStatusResponseParameters error = new UserStatusResponseParameters(
            new CommonResponseParameters(FileTransferException.ErrorCodes.UnknownFile).toByteArray());
        Assert.Equal((int)FileTransferException.ErrorCodes.UnknownFile, error.errorCode);
        Assert.Equal(0, error.numberOfFiles);
    }
}
