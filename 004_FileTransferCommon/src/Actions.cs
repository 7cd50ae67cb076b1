using System;
using System.IO;
using System.Linq;
using System.Security.Cryptography;

namespace FileTransferCommon
{
    /// <summary>
    /// Gets the server time (FileTransfer.getTimeOffset). Result: GetTimeResponseParameters.
    /// </summary>
    public class ActionGetTime : FileAction
    {
        public ActionGetTime(FileTransfer ft)
            : base(ft, FileTransfer.CommandTimeout) { }

        public override void ExecuteCommand()
        {
            SetResult(new GetTimeResponseParameters(sendRequest(new GetTimeRequestParameters())));
        }
    }

    /// <summary>
    /// Starts the upload of a file and stores the transfer in the database, so that
    /// FileTransfer.uploadBlocks can send the blocks. Result: StartUploadResponseParameters.
    /// </summary>
    public class ActionStartUpload : FileAction
    {
        private FileInfo file;
        private string customData;
        private int encryption;

        public ActionStartUpload(FileTransfer ft, FileInfo file, string customData, int encryption)
            : base(ft, FileTransfer.CommandTimeout)
        {
            this.file = file;
            this.customData = customData;
            this.encryption = encryption;
        }

        public override void ExecuteCommand()
        {
            byte[] sha;
            using (FileStream stream = file.OpenRead())
            using (SHA1 hash = SHA1.Create())
            {
                sha = hash.ComputeHash(stream);
            }
            StartUploadResponseParameters response = new StartUploadResponseParameters(
                sendRequest(new StartUploadRequestParameters(file.Length, encryption, sha, file.Name, customData)));

            Database.Transfer transfer = new Database.Transfer();
            transfer.fileId = response.fileId;
            transfer.fileSize = file.Length;
            transfer.blockSize = response.blockSize;
            transfer.numberOfBlocks = response.numberOfBlocks;
            transfer.fileSHA = sha;
            transfer.localPath = file.FullName;
            FT.FileDatabase.setTransfer(transfer);
            SetResult(response);
        }
    }

    /// <summary>
    /// Uploads the blocks that the server still misses (all of them at first, the rest after an
    /// interruption). Result: UploadBlockResponseParameters with the final file status.
    /// </summary>
    public class ActionUploadBlocks : FileAction
    {
        private int fileId;

        public ActionUploadBlocks(FileTransfer ft, int fileId)
            : base(ft, FileTransfer.BlockTransferTimeout)
        {
            this.fileId = fileId;
        }

        public override void ExecuteCommand()
        {
            Database.Transfer transfer = FT.FileDatabase.getTransfer(fileId);
            if (transfer == null)
                throw new FileTransferException(FileTransferException.ErrorCodes.UnknownTransfer);
            FileStatusResponseParameters status = new FileStatusResponseParameters(sendRequest(new FileStatusRequestParameters(fileId)));
            UploadBlockResponseParameters response = new UploadBlockResponseParameters(status.fileStatus);

            using (FileStream stream = File.OpenRead(transfer.localPath))
            using (SHA1 hash = SHA1.Create())
            {
                foreach (int blockId in status.missingBlockIds)
                {
                    byte[] data = new byte[Math.Min(transfer.blockSize, transfer.fileSize - (long)blockId * transfer.blockSize)];
                    stream.Position = (long)blockId * transfer.blockSize;
                    stream.Read(data, 0, data.Length);
                    response = new UploadBlockResponseParameters(
                        sendRequest(new UploadBlockRequestParameters(fileId, blockId, hash.ComputeHash(data), data)));
                }
            }

            if (response.fileStatus == 2)
                FT.FileDatabase.removeTransfer(fileId);
            SetResult(response);
        }
    }

    /// <summary>
    /// Starts the download of a complete file on the server and stores the transfer in the
    /// database, so that FileTransfer.downloadBlocks can fetch the blocks.
    /// Result: StartDownloadResponseParameters.
    /// </summary>
    public class ActionStartDownload : FileAction
    {
        private int fileId;

        public ActionStartDownload(FileTransfer ft, int fileId)
            : base(ft, FileTransfer.CommandTimeout)
        {
            this.fileId = fileId;
        }

        public override void ExecuteCommand()
        {
            StartDownloadResponseParameters response = new StartDownloadResponseParameters(sendRequest(new StartDownloadRequestParameters(fileId)));

            Database.Transfer transfer = new Database.Transfer();
            transfer.fileId = fileId;
            transfer.fileSize = response.fileSize;
            transfer.blockSize = response.blockSize;
            transfer.numberOfBlocks = response.numberOfBlocks;
            transfer.fileSHA = response.fileSHA;
            transfer.localPath = Path.Combine(FT.DownloadDirectory, response.fileName);
            FT.FileDatabase.setTransfer(transfer);
            SetResult(response);
        }
    }

    /// <summary>
    /// Downloads the blocks of a started download into TempDir (blocks already there are kept),
    /// checks each block and the complete file with their SHA1 hashes and writes the file into
    /// DownloadDirectory. Result: FileInfo of the downloaded file.
    /// </summary>
    public class ActionDownloadBlocks : FileAction
    {
        private int fileId;

        public ActionDownloadBlocks(FileTransfer ft, int fileId)
            : base(ft, FileTransfer.BlockTransferTimeout)
        {
            this.fileId = fileId;
        }

        private string blockFile(int blockId)
        {
            return Path.Combine(FT.TempDir, fileId + "." + blockId);
        }

        public override void ExecuteCommand()
        {
            Database.Transfer transfer = FT.FileDatabase.getTransfer(fileId);
            if (transfer == null)
                throw new FileTransferException(FileTransferException.ErrorCodes.UnknownTransfer);

            using (SHA1 hash = SHA1.Create())
            {
                for (int blockId = 0; blockId < transfer.numberOfBlocks; blockId++)
                {
                    if (File.Exists(blockFile(blockId)))
                        continue;
                    DownloadBlockResponseParameters response = new DownloadBlockResponseParameters(
                        sendRequest(new DownloadBlockRequestParameters(fileId, blockId)));
                    if (!hash.ComputeHash(response.fileData).SequenceEqual(response.blockSHA))
                        throw new FileTransferException(FileTransferException.ErrorCodes.InvalidBlockSHA);
                    File.WriteAllBytes(blockFile(blockId), response.fileData);
                }

                using (FileStream stream = File.Create(transfer.localPath))
                {
                    for (int blockId = 0; blockId < transfer.numberOfBlocks; blockId++)
                    {
                        byte[] data = File.ReadAllBytes(blockFile(blockId));
                        stream.Write(data, 0, data.Length);
                    }
                }
                using (FileStream stream = File.OpenRead(transfer.localPath))
                {
                    if (!hash.ComputeHash(stream).SequenceEqual(transfer.fileSHA))
                        throw new FileTransferException(FileTransferException.ErrorCodes.InvalidFileSHA);
                }
            }

            for (int blockId = 0; blockId < transfer.numberOfBlocks; blockId++)
                File.Delete(blockFile(blockId));
            FT.FileDatabase.removeTransfer(fileId);
            SetResult(new FileInfo(transfer.localPath));
        }
    }

    /// <summary>
    /// Downloads a complete file with one request into DownloadDirectory and checks its SHA1
    /// hash. Result: FileInfo of the downloaded file.
    /// </summary>
    public class ActionDownloadFullFile : FileAction
    {
        private int fileId;

        public ActionDownloadFullFile(FileTransfer ft, int fileId)
            : base(ft, FileTransfer.FullFileTransferTimeout)
        {
            this.fileId = fileId;
        }

        public override void ExecuteCommand()
        {
            DownloadFileResponseParameters response = new DownloadFileResponseParameters(sendRequest(new DownloadFileRequestParameters(fileId)));
            using (SHA1 hash = SHA1.Create())
            {
                if (!hash.ComputeHash(response.fileData).SequenceEqual(response.fileSHA))
                    throw new FileTransferException(FileTransferException.ErrorCodes.InvalidFileSHA);
            }
            string path = Path.Combine(FT.DownloadDirectory, response.fileName);
            File.WriteAllBytes(path, response.fileData);
            SetResult(new FileInfo(path));
        }
    }

    /// <summary>
    /// Result: FileStatusResponseParameters.
    /// </summary>
    public class ActionFileStatus : FileAction
    {
        private int fileId;

        public ActionFileStatus(FileTransfer ft, int fileId)
            : base(ft, FileTransfer.CommandTimeout)
        {
            this.fileId = fileId;
        }

        public override void ExecuteCommand()
        {
            SetResult(new FileStatusResponseParameters(sendRequest(new FileStatusRequestParameters(fileId))));
        }
    }

    /// <summary>
    /// Result: FileListResponseParameters.
    /// </summary>
    public class ActionFileList : FileAction
    {
        private int fileStatus;
        private string customQuery;

        public ActionFileList(FileTransfer ft, int fileStatus, string customQuery)
            : base(ft, FileTransfer.CommandTimeout)
        {
            this.fileStatus = fileStatus;
            this.customQuery = customQuery;
        }

        public override void ExecuteCommand()
        {
            SetResult(new FileListResponseParameters(sendRequest(new FileListRequestParameters(fileStatus, customQuery))));
        }
    }

    /// <summary>
    /// Deletes the file on the server and drops its transfer from the database.
    /// Result: DeleteFileResponseParameters.
    /// </summary>
    public class ActionDeleteFile : FileAction
    {
        private int fileId;

        public ActionDeleteFile(FileTransfer ft, int fileId)
            : base(ft, FileTransfer.CommandTimeout)
        {
            this.fileId = fileId;
        }

        public override void ExecuteCommand()
        {
            DeleteFileResponseParameters response = new DeleteFileResponseParameters(sendRequest(new DeleteFileRequestParameters(fileId)));
            FT.FileDatabase.removeTransfer(fileId);
            SetResult(response);
        }
    }

    /// <summary>
    /// Result: UserStatusResponseParameters.
    /// </summary>
    public class ActionUserStatus : FileAction
    {
        public ActionUserStatus(FileTransfer ft)
            : base(ft, FileTransfer.CommandTimeout) { }

        public override void ExecuteCommand()
        {
            SetResult(new UserStatusResponseParameters(sendRequest(new UserStatusRequestParameters())));
        }
    }

    /// <summary>
    /// Creates the user on the server with the signature key. Result: CreateUserResponseParameters.
    /// </summary>
    public class ActionCreateUser : FileAction
    {
        private byte[] signatureKey;

        public ActionCreateUser(FileTransfer ft, byte[] signatureKey)
            : base(ft, FileTransfer.CommandTimeout)
        {
            this.signatureKey = signatureKey;
        }

        public override void ExecuteCommand()
        {
            CreateUserRequestParameters request = new CreateUserRequestParameters();
            request.signatureKey = signatureKey;
            SetResult(new CreateUserResponseParameters(sendRequest(request)));
        }
    }
}
