// Stand-in for the file-transfer server of FileTransferCommon, which is not in the code base:
// a NetMQ response socket that answers every command of the client with the library's own
// request/response classes. Uploaded blocks are kept in a folder (<folder>/<fileId>/<blockId>);
// users and file data (name, hashes, custom data) are kept in memory while it runs.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Threading;
using FileTransferCommon;
using NetMQ;
using NetMQ.Sockets;
using Errors = FileTransferCommon.FileTransferException.ErrorCodes;

namespace FileTransferServer
{
    public class TransferServer
    {
        public const long StorageSpace = 1L << 30;

        class StoredFile
        {
            public int fileId;
            public string user;
            public string fileName;
            public string customData;
            public long fileSize;
            public int encryptionMode;
            public byte[] fileSHA;
            public int numberOfBlocks;
            public byte[][] blockSHAs;
            public long timestamp;

            public int status()
            {
                return blockSHAs.All(sha => sha != null) ? 2 : 1;
            }
        }

        private string folder;
        private int blockSize;
        private Dictionary<int, StoredFile> files = new Dictionary<int, StoredFile>();
        private Dictionary<string, byte[]> users = new Dictionary<string, byte[]>();
        private int nextFileId = 1;
        private Thread thread;
        private volatile bool stopping;

        public TransferServer(string folder, int blockSize)
        {
            this.folder = folder;
            this.blockSize = blockSize;
            Directory.CreateDirectory(folder);
        }

        /// <summary>
        /// Binds to the address ("tcp://127.0.0.1:5555"; without a port a free one is taken),
        /// answers requests on a background thread and returns the port.
        /// </summary>
        public int start(string address)
        {
            int port = 0;
            Exception failure = null;
            ManualResetEvent bound = new ManualResetEvent(false);
            thread = new Thread(() =>
            {
                using (ResponseSocket socket = new ResponseSocket())
                {
                    try
                    {
                        if (address.Count(c => c == ':') == 2)
                            socket.Bind(address);
                        else
                            port = socket.BindRandomPort(address);
                        if (port == 0)
                            port = int.Parse(address.Substring(address.LastIndexOf(':') + 1));
                    }
                    catch (Exception e)
                    {
                        failure = e;
                    }
                    bound.Set();
                    byte[] request;
                    while (failure == null && !stopping)
                    {
                        if (socket.TryReceiveFrameBytes(TimeSpan.FromMilliseconds(200), out request))
                            socket.SendFrame(handleRequest(request));
                    }
                }
            });
            thread.IsBackground = true;
            thread.Start();
            bound.WaitOne();
            if (failure != null)
                throw failure;
            return port;
        }

        public void stop()
        {
            stopping = true;
            thread.Join();
        }

        private string blockFile(int fileId, int blockId)
        {
            return Path.Combine(folder, fileId.ToString(), blockId.ToString());
        }

        private static byte[] sha1(byte[] data)
        {
            using (SHA1 hash = SHA1.Create())
                return hash.ComputeHash(data);
        }

        /// <summary>
        /// The user's file with the id, or null.
        /// </summary>
        private StoredFile find(int fileId, string user)
        {
            StoredFile file;
            return files.TryGetValue(fileId, out file) && file.user == user ? file : null;
        }

        private StoredFile findComplete(int fileId, string user)
        {
            StoredFile file = find(fileId, user);
            if (file == null || file.status() != 2)
                throw new FileTransferException(Errors.UnknownFile);
            return file;
        }

        private byte[] readBlock(StoredFile file, int blockId)
        {
            if (blockId < 0 || blockId >= file.numberOfBlocks)
                throw new FileTransferException(Errors.InvalidBlockId);
            return File.ReadAllBytes(blockFile(file.fileId, blockId));
        }

        public byte[] handleRequest(byte[] data)
        {
            try
            {
                CommonRequestParameters header = new CommonRequestParameters();
                header.parseByteArray(data);
                // Every request but GetTime of a created user must be signed with the user's key.
                byte[] key;
                if (header.command != 10 && users.TryGetValue(header.user, out key) && !CommonRequestParameters.checkSignature(data, key))
                    throw new FileTransferException(Errors.InvalidSignature);
                return answer(header, data).toByteArray();
            }
            catch (FileTransferException e)
            {
                return new CommonResponseParameters(e.Error).toByteArray();
            }
            catch (Exception e)
            {
                Console.WriteLine(e);
                return new CommonResponseParameters(Errors.UnspecifiedException).toByteArray();
            }
        }

        private CommonResponseParameters answer(CommonRequestParameters header, byte[] data)
        {
            string user = header.user;
            switch (header.command)
            {
                case 0: //StartUpload
                {
                    StartUploadRequestParameters r = new StartUploadRequestParameters(data);
                    StoredFile file = new StoredFile();
                    file.fileId = nextFileId++;
                    file.user = user;
                    file.fileName = r.fileName;
                    file.customData = r.customData;
                    file.fileSize = r.fileSize;
                    file.encryptionMode = r.encryptionMode;
                    file.fileSHA = r.fileSHA;
                    file.numberOfBlocks = (int)((r.fileSize + blockSize - 1) / blockSize);
                    file.blockSHAs = new byte[file.numberOfBlocks][];
                    file.timestamp = DateTime.Now.Ticks;
                    Directory.CreateDirectory(Path.Combine(folder, file.fileId.ToString()));
                    files[file.fileId] = file;
                    return new StartUploadResponseParameters(file.fileId, blockSize, file.numberOfBlocks);
                }
                case 1: //UploadBlock
                {
                    UploadBlockRequestParameters r = new UploadBlockRequestParameters(data);
                    StoredFile file = find(r.fileId, user);
                    if (file == null)
                        return new UploadBlockResponseParameters(0);
                    if (r.blockId < 0 || r.blockId >= file.numberOfBlocks)
                        throw new FileTransferException(Errors.InvalidBlockId);
                    if (!sha1(r.fileData).SequenceEqual(r.blockSHA))
                        throw new FileTransferException(Errors.InvalidBlockSHA);
                    File.WriteAllBytes(blockFile(file.fileId, r.blockId), r.fileData);
                    file.blockSHAs[r.blockId] = r.blockSHA;
                    file.timestamp = DateTime.Now.Ticks;
                    return new UploadBlockResponseParameters(file.status());
                }
                case 2: //FileStatus
                {
                    StoredFile file = find(new FileStatusRequestParameters(data).fileId, user);
                    if (file == null)
                        return new FileStatusResponseParameters(0, 0, 0, 0, 0, "", new int[0], "");
                    int[] missing = Enumerable.Range(0, file.numberOfBlocks).Where(i => file.blockSHAs[i] == null).ToArray();
                    return new FileStatusResponseParameters(file.status(), file.encryptionMode, file.fileSize, blockSize,
                        file.timestamp, file.fileName, missing, file.customData);
                }
                case 3: //UserStatus
                {
                    StoredFile[] own = files.Values.Where(f => f.user == user).ToArray();
                    long used = own.Sum(f => f.fileSize);
                    return new UserStatusResponseParameters(own.Length, used, StorageSpace - used);
                }
                case 4: //StartDownload
                {
                    StoredFile file = findComplete(new StartDownloadRequestParameters(data).fileId, user);
                    return new StartDownloadResponseParameters(file.fileSize, blockSize, file.numberOfBlocks, file.fileSHA,
                        file.fileName, file.customData);
                }
                case 5: //DownloadBlock
                {
                    DownloadBlockRequestParameters r = new DownloadBlockRequestParameters(data);
                    StoredFile file = findComplete(r.fileId, user);
                    return new DownloadBlockResponseParameters(file.blockSHAs[r.blockId], readBlock(file, r.blockId));
                }
                case 6: //DownloadFile
                {
                    StoredFile file = findComplete(new DownloadFileRequestParameters(data).fileId, user);
                    byte[] content = Enumerable.Range(0, file.numberOfBlocks).SelectMany(i => readBlock(file, i)).ToArray();
                    return new DownloadFileResponseParameters(file.fileSHA, file.fileName, content);
                }
                case 7: //FileList
                {
                    FileListRequestParameters r = new FileListRequestParameters(data);
                    return new FileListResponseParameters(files.Values
                        .Where(f => f.user == user && (r.fileStatus == 0 || f.status() == r.fileStatus) && f.customData.Contains(r.customQuery))
                        .Select(f => f.fileId).ToArray());
                }
                case 8: //DeleteFile
                {
                    StoredFile file = find(new DeleteFileRequestParameters(data).fileId, user);
                    if (file != null)
                    {
                        files.Remove(file.fileId);
                        Directory.Delete(Path.Combine(folder, file.fileId.ToString()), true);
                    }
                    return new DeleteFileResponseParameters(0);
                }
                case 9: //CreateUser
                {
                    users[user] = new CreateUserRequestParameters(data).signatureKey;
                    return new CreateUserResponseParameters();
                }
                case 10: //GetTime
                    return new GetTimeResponseParameters(DateTime.Now.Ticks);
                default:
                    throw new FileTransferException(Errors.UnknownCommand);
            }
        }
    }
}
