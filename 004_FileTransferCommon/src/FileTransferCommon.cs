using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.IO;
using NetMQ;

namespace FileTransferCommon
{
    #region Responses

    /*
     * Response parameters for the file status command:
     *      FileStatus: 0 = Non-Existing
     *                  1 = Incomplete
     *                  2 = Complete
     *                  3 = Deleting (just have to wait until dropped)
     *      Encryption mode (if any)
     *      File size
     *      Block size
     *      Timestamp when file was last successfully (for active files: last) transferred
     *      File name
     *      Ids of the missing blocks
     *      Custom data
     */
    public class FileStatusResponseParameters : CommonResponseParameters
    {
        /// <summary>
        /// The status codes are 0 for non-existing, 1 for incomplete, 2 for complete, and 3 for
        /// deleting.
        /// </summary>
        [PropertyConversion]
        public int fileStatus;
        [PropertyConversion]
        public int encryptionMode;
        [PropertyConversion]
        public long fileSize;
        [PropertyConversion]
        public int blockSize;
        [PropertyConversion]
        public long timestamp;
        /// <summary>
        /// The length and count fields are marked PropertyConversion(false), and the constructor
        /// above never sets them.
        /// </summary>
        [PropertyConversion(false)]
        public int fileNameLength;
        [PropertyConversion]
        public string fileName = "";
        [PropertyConversion(false)]
        public int missingBlocksCount;
        /// <summary>
        /// These are the ids of the blocks that are still missing.
        /// </summary>
        [PropertyConversion]
        public int[] missingBlockIds;
        [PropertyConversion(false)]
        public int customDataLength;
        [PropertyConversion]
        public string customData = "";

        public FileStatusResponseParameters()
            : base() { }

        public FileStatusResponseParameters(int fileStatus, int encryption, long fileSize, int blockSize, long timestamp,
            string fileName, int[] missingBlockIds, string custom)
        {
            this.fileStatus = fileStatus;
            this.encryptionMode = encryption;
            this.fileSize = fileSize;
            this.blockSize = blockSize;
            this.timestamp = timestamp;
            this.fileName = fileName;
            this.missingBlockIds = missingBlockIds;
            this.customData = custom;
        }

        public FileStatusResponseParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }
    }
    #endregion

    public class FileTransfer
    {
        public string User;
        public string DownloadDirectory;
        public string TempDir;
        public Database FileDatabase;
        public byte[] SignatureKey;
        public byte[] EncryptionKey;
        private string Host;
        private long TimeOffset;

        public const int RequestHeaderLength = 80;
        public const int ResponseHeaderLength = 4;
        public const int CommandTimeout = 10;
        public const int BlockTransferTimeout = 60;
        public const int FullFileTransferTimeout = 6000;

        private FileTransfer()
        {
            //Default constructor
        }

        public FileTransfer(string host, string user, string downloadDir, string tempDir, string dbFile, byte[] signatureKey, byte[] encryptionKey)
        {
            Host = host;
            User = user;
            DownloadDirectory = downloadDir;
            TempDir = tempDir;
            SignatureKey = signatureKey;
            EncryptionKey = encryptionKey;
            FileDatabase = new Database(dbFile);
            // This must stay last. getTimeOffset opens a socket, which needs Host
            // already set, and it throws when the server cannot be reached.
            getTimeOffset();
        }

        public NetMQ.Sockets.RequestSocket createNewSocket(int timeout = 0)
        {
            NetMQ.Sockets.RequestSocket socket;
            try
            {
                socket = new NetMQ.Sockets.RequestSocket();
                socket.Connect(Host);
            }
            catch (Exception e)
            {
                // Any failure to create or connect the socket is reported with the single error
                // code CouldNotCreateSocket, and the original exception is kept as the inner one.
                throw new FileTransferException(FileTransferException.ErrorCodes.CouldNotCreateSocket, e);
            }

            // NetMQ 4 sockets have no send and receive timeouts: the action passes its timeout (in
            // whole seconds) to each send and receive instead.
            return socket;
        }

        /// <summary>
        /// Each start method queues the action in the background and returns it at once. Results
        /// are read from the returned action after it completes.
        /// </summary>
        public ActionStartUpload startUpload(FileInfo file, string customData, int encryption)
        {
            ActionStartUpload action = new ActionStartUpload(this, file, customData, encryption);
            runInBackground(action);
            return action;
        }

        public ActionStartDownload startDownload(int fileId)
        {
            ActionStartDownload action = new ActionStartDownload(this, fileId);
            runInBackground(action);
            return action;
        }

        public ActionFileStatus getFileStatus(int fileId)
        {
            ActionFileStatus action = new ActionFileStatus(this, fileId);
            runInBackground(action);
            return action;
        }

        public ActionUploadBlocks uploadBlocks(int fileId)
        {
            ActionUploadBlocks action = new ActionUploadBlocks(this, fileId);
            runInBackground(action);
            return action;
        }

        public ActionDownloadBlocks downloadBlocks(int fileId)
        {
            ActionDownloadBlocks action = new ActionDownloadBlocks(this, fileId);
            runInBackground(action);
            return action;
        }

        public ActionDownloadFullFile downloadFullFile(int fileId)
        {
            ActionDownloadFullFile action = new ActionDownloadFullFile(this, fileId);
            runInBackground(action);
            return action;
        }

        public ActionFileList getFileList(int fileStatus, string customQuery)
        {
            ActionFileList action = new ActionFileList(this, fileStatus, customQuery);
            runInBackground(action);
            return action;
        }

        public ActionDeleteFile deleteFile(int fileId)
        {
            ActionDeleteFile action = new ActionDeleteFile(this, fileId);
            runInBackground(action);
            return action;
        }

        public ActionUserStatus getUserStatus()
        {
            ActionUserStatus action = new ActionUserStatus(this);
            runInBackground(action);
            return action;
        }

        public ActionCreateUser createUser()
        {
            // User creation sends the signature key held by this instance.
            ActionCreateUser action = new ActionCreateUser(this, SignatureKey);
            runInBackground(action);
            return action;
        }

        public long getRequestTimestamp()
        {
            // This converts the local clock to an estimate of the server clock in 100 ns ticks,
            // using the offset measured once at construction. Drift after that point is not
            // corrected. DateTime.Now is local time, so the offset also absorbs any time zone
            // difference between the local clock and the server clock.
            return DateTime.Now.Ticks - TimeOffset;
        }

        /// <summary>
        /// A plain List that is changed from startedAction and finishedAction under its lock.
        /// </summary>
        private List<FileAction> runningActions = new List<FileAction>();

        #region RunningActions
        //Actions
        public event EventHandler RunningActionsChanged;
        public class RunningActionsChangedEventArgs : EventArgs
        {
            public FileAction Action;
            /// <summary>
            /// The Added flag is true when an action has just started and false when it has
            /// finished and been removed from the list.
            /// </summary>
            public bool Added; //False for finished
            public RunningActionsChangedEventArgs(bool added, FileAction action)
            {
                Action = action;
                Added = added;
            }
        }

        public int getNumberOfRunningActions()
        {
            lock (runningActions)
                return runningActions.Count;
        }

        public List<FileAction> getRunningActions()
        {
            // This returns the live list, not a copy. It changes while actions start and finish.
            return runningActions;
        }

        public void cancelRunningActions(bool waitForCompletion)
        {
            List<FileAction> actions;
            lock (runningActions)
                actions = runningActions.ToList();
            foreach (FileAction action in actions)
            {
                action.CancelAction();
            }
            if (waitForCompletion)
            {
                foreach (FileAction action in actions)
                    action.WaitForCompletion();
            }
        }

        private void runInBackground(FileAction action)
        {
            BackgroundWorker worker = new BackgroundWorker();
            // The action is registered on the caller's thread before the worker starts. This means
            // it is listed and announced before it can possibly finish and be removed.
            startedAction(action);
            worker.DoWork +=
                (s, e) =>
                {
                    // Every failure is stored on the action instead of escaping the worker. As a
                    // result, RunWorkerCompleted still runs finishedAction, and the action is
                    // always removed from the list.
                    try
                    {
                        action.ExecuteCommand();
                    }
                    catch (FileTransferException fte)
                    {
                        // The numeric error code from the FileTransferException goes to the caller
                        // with an empty message.
                        action.SetError((int)fte.Error, "");
                    }
                    catch (Exception exc)
                    {
                        action.SetError((int)FileTransferException.ErrorCodes.UnspecifiedException, exc.Message);
                    }
                    finally
                    {
                        // The socket is closed on success and on failure alike, before completion
                        // is reported.
                        action.CloseSocket();
                    }
                };
            worker.RunWorkerCompleted +=
                (s, e) =>
                {
                    // RunWorkerCompleted is raised on the thread that started the worker when that
                    // thread has a synchronization context, such as a UI thread. Otherwise it runs
                    // on a pool thread.
                    finishedAction(action);
                };
            worker.RunWorkerAsync();
        }

        private void startedAction(FileAction action)
        {
            lock (runningActions)
                runningActions.Add(action);
            if (RunningActionsChanged != null)
            {
                RunningActionsChanged(this, new RunningActionsChangedEventArgs(true, action));
            }
        }

        private void finishedAction(FileAction action)
        {
            lock (runningActions)
                runningActions.Remove(action);
            if (RunningActionsChanged != null)
            {
                RunningActionsChanged(this, new RunningActionsChangedEventArgs(false, action));
            }
            // Listeners of RunningActionsChanged are notified before the action's own completion
            // handler runs, and the action is already gone from the list at that point.
            action.OnActionCompleted();
        }

        #endregion //RunningActions

        /// <summary>
        /// Retrieves a timestamp from the server to determine how much the local clock differs from the server one (ticks).
        /// If this is not possible, an exception is thrown.
        /// </summary>
        private void getTimeOffset()
        {
            // The time request runs synchronously on the calling thread rather than through
            // runInBackground, so it never appears in runningActions and never raises
            // RunningActionsChanged. Only FileTransferException is turned into an action error
            // here; any other exception leaves the constructor unhandled.
            ActionGetTime action = new ActionGetTime(this);
            try
            {
                action.ExecuteCommand();
            }
            catch (FileTransferException fte)
            {
                action.SetError((int)fte.Error, "");
            }
            finally
            {
                action.CloseSocket();
            }

            if (action.GetActionResults().Success)
            {
                long serverTime = (action.GetActionResults().Result as GetTimeResponseParameters).timestamp;
                // The offset is local ticks minus server ticks. For example, a local 1000 and a
                // server 900 give an offset of 100. A later local reading of 1050 then yields a
                // request timestamp of 950 from getRequestTimestamp.
                TimeOffset = DateTime.Now.Ticks - serverTime;
            }
            else
            {
                // Without a server timestamp the object cannot be built at all, because this runs
                // from the constructor.
                throw new FileTransferException(FileTransferException.ErrorCodes.CouldNotGetInitialTimestamp);
            }
        }

    }

    /// <summary>
    /// Parameters for the Init command.
    /// The only purpose of this command is start a file upload and retrieve the
    /// required information to start uploading the blocks (e.g. BlockSize) or the
    /// FileId to query the status of the file upload afterwards.
    /// </summary>
    /// 
    /// <remarks>
    /// Content of the request packet (after the common header):
    /// Name              Desc
    /// FileSize          Complete size of the file to be transferred
    /// EncryptionMode    Requested encryption mode (if supported)
    /// FileSHA           SHA1 hash of the complete (!) file (20 bytes)
    /// FileNameLength    Length of the file name
    /// CustomDataLength  Length of the Custom Data
    /// FileName          Name of the file
    /// CustomData        Custom Data
    /// </remarks>
    public class StartUploadRequestParameters : CommonRequestParameters
    {
        [PropertyConversion]
        public long fileSize;
        [PropertyConversion]
        public int encryptionMode;
        /// <summary>
        /// A fixed 20-byte field, the size of a SHA1 hash, marked with WriteLength false.
        /// </summary>
        [PropertyConversion(20, false)]
        public byte[] fileSHA;
        /// <summary>
        /// The length fields carry PropertyConversion(false) and are never assigned by the
        /// constructors. Only the string or array that follows each one is set from the arguments.
        /// </summary>
        [PropertyConversion(false)]
        public int fileNameLength;
        [PropertyConversion]
        public string fileName = "";
        [PropertyConversion(false)]
        public int customDataLength;
        [PropertyConversion]
        public string customData = "";

        public StartUploadRequestParameters(long size, int encryption, byte[] sha, string name, string custom)
            : base(0)
        {
            fileSize = size;
            encryptionMode = encryption;
            fileSHA = sha;
            fileName = name;
            customData = custom;
        }

        /// <summary>
        /// Creates parameters from a byte array, e.g. from a request socket.
        /// </summary>
        /// <param name="data">
        /// Byte array received
        /// </param>
        public StartUploadRequestParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }
    }

    /// <summary>
    /// Parameters for retrieving the current timestamp on the server.
    /// Purely used for synchronization between client/server.
    /// </summary>
    /// <remarks>
    /// Structure of the result packet:
    /// Offset Length        Name            Description
    ///     0 8 Timestamp    Current timestamp on the server
    /// </remarks>
    public class GetTimeResponseParameters : CommonResponseParameters
    {
        /// <summary>
        /// Server time in ticks. getTimeOffset compares it with local DateTime.Now ticks.
        /// </summary>
        [PropertyConversion]
        public long timestamp;

        /// <summary>
        /// Creates default parameters (for sending the request).
        /// </summary>
        public GetTimeResponseParameters()
            : base()
        {
            //Parameters have no values (requests)
        }

        /// <summary>
        /// Creates parameters from a byte array, e.g. from a request socket.
        /// </summary>
        /// <param name="data">
        /// Byte array received
        /// </param>
        public GetTimeResponseParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }

        public GetTimeResponseParameters(long time)
            : base()
        {
            timestamp = time;
        }
    }

    /// <summary>
    /// Response parameters for the Init command.
    /// Returns the information required to upload the blocks and to query
    /// the status of the file upload afterwards.
    /// </summary>
    /// 
    /// <remarks>
    /// Content of the packet:
    /// Name            Desc
    /// FileId          Id of the file which was assigned to the file by the Init command
    /// BlockSize       Size of a single block
    /// NumberOfBlocks  Number of blocks of the file
    /// </remarks>
    public class StartUploadResponseParameters : CommonResponseParameters
    {
        /// <summary>
        /// This is the id assigned by the Init command. Later block uploads and status queries
        /// refer to the file by it.
        /// </summary>
        [PropertyConversion]
        public int fileId;
        [PropertyConversion]
        public int blockSize;
        [PropertyConversion]
        public int numberOfBlocks;

        /// <summary>
        /// Creates default parameters (for sending the request).
        /// </summary>
        public StartUploadResponseParameters()
            : base()
        {
            //Parameters have no values (requests)
        }

        /// <summary>
        /// Creates parameters from the given values.
        /// </summary>
        public StartUploadResponseParameters(int fileId, int size, int noOfBlocks)
            : base()
        {
            this.fileId = fileId;
            this.blockSize = size;
            this.numberOfBlocks = noOfBlocks;
        }

        /// <summary>
        /// Creates parameters from a byte array, e.g. from a request socket.
        /// </summary>
        /// <param name="data">
        /// Byte array received
        /// </param>
        public StartUploadResponseParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }
    }

    /// <summary>
    /// Request parameters for uploading a single block of a file.
    /// </summary>
    /// 
    /// <remarks>
    /// Content of the packet:
    /// Name             Desc
    /// FileId           Id of the file which was assigned to the file by the Init command
    /// BlockId          Id of the block to upload
    /// SHA              SHA1 hash of the block data (20 bytes)
    /// FileDataLength   Length of the file data in this request
    /// FileData         Data of the block
    /// </remarks>
    public class UploadBlockRequestParameters : CommonRequestParameters
    {
        [PropertyConversion]
        public int fileId;
        [PropertyConversion]
        public int blockId;
        /// <summary>
        /// A fixed 20-byte SHA1 hash of this block's data.
        /// </summary>
        [PropertyConversion(20, false)]
        public byte[] blockSHA;
        [PropertyConversion(false)]
        public int fileDataLength;
        [PropertyConversion]
        public byte[] fileData; 

        public UploadBlockRequestParameters(int fid, int blockId, byte[] sha, byte[] data)
            : base(1) //Command: UploadBlock
        {
            this.fileId = fid;
            this.blockId = blockId;
            this.blockSHA = sha;
            this.fileData = data;
        }

        /// <summary>
        /// Creates parameters from a byte array, e.g. from a request socket.
        /// </summary>
        /// <param name="data">
        /// Byte array received
        /// </param>
        public UploadBlockRequestParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }
    }

    /// <summary>
    /// Response parameters for uploading a single block of a file.
    /// </summary>
    /// 
    /// <remarks>
    /// Structure of the packet:
    /// Offset    Length        Name           Description
    ///      0 4  FileStatus    Status of the complete file
    ///                          0 = Unknown [no file id]
    ///                          1 = Incomplete
    ///                          2 = Complete
    ///                          3 = Deleting (files will be dropped) [this file won't accept more blocks!]
    /// </remarks>
    public class UploadBlockResponseParameters : CommonResponseParameters
    {
        /// <summary>
        /// The status codes are 0 for unknown, 1 for incomplete, 2 for complete, and 3 for
        /// deleting. A file in the deleting state accepts no more blocks.
        /// </summary>
        [PropertyConversion]
        public int fileStatus;

        public UploadBlockResponseParameters()
            : base()
        {  }

        /// <summary>
        /// Creates result parameters for the Upload Block command, corresponds to upload status after block was accepted.
        /// </summary>
        /// <param name="fileStatus">
        /// File Status (0 = Undefined invalid; 1 = Incomplete; 2 = Complete)
        /// </param>
        public UploadBlockResponseParameters(int fileStatus)
            : base()
        {
            this.fileStatus = fileStatus;
        }

        /// <summary>
        /// Creates result parameters for the Upload Block command from a packet (byte array).
        /// </summary>
        /// <param name="data">
        /// Byte array received
        /// </param>
        public UploadBlockResponseParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }
    }

    
    public class UserStatusRequestParameters : CommonRequestParameters
    {

        /// <summary>
        /// Creates default parameters (for sending the request).
        /// </summary>
        public UserStatusRequestParameters()
            : base(3) //Command: UserStatus
        {
            //Parameters have no values (requests)
        }

        /// <summary>
        /// Creates parameters from a byte array, e.g. from a request socket.
        /// </summary>
        /// <param name="data">
        /// Byte array received
        /// </param>
        public UserStatusRequestParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }
    }

    public class UserStatusResponseParameters : CommonResponseParameters
    {
        [PropertyConversion]
        public int numberOfFiles;
        [PropertyConversion]
        public long usedStorageSpace;
        [PropertyConversion]
        public long storageSpaceLeft;

        /// <summary>
        /// Creates default parameters (for sending the request).
        /// </summary>
        public UserStatusResponseParameters()
            : base()
        {
            //Parameters have no values (requests)
        }

        /// <summary>
        /// Creates parameters from the given values.
        /// </summary>
        public UserStatusResponseParameters(int noOfFiles, long usedSpace, long storageLeft)
            : base()
        {
            this.numberOfFiles = noOfFiles;
            this.usedStorageSpace = usedSpace;
            this.storageSpaceLeft = storageLeft;
        }

        /// <summary>
        /// Creates parameters from a byte array, e.g. from a request socket.
        /// </summary>
        /// <param name="data">
        /// Byte array received
        /// </param>
        public UserStatusResponseParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }
    }

    /// <summary>
    /// This marks a field for conversion to and from the packet byte array. Length sets a fixed
    /// size, as with the 20-byte hashes. The Read, Write and WriteLength flags all default to true.
    /// </summary>
    class PropertyConversion : Attribute
    {
        public int Length = 0;
        public bool Read = true;
        public bool Write = true;
        public bool WriteLength = true;

        public PropertyConversion()
            : base()
        {}

        /// <summary>
        /// Only Write is changed by this overload. It is used for the length and count fields.
        /// </summary>
        public PropertyConversion(bool w)
            : base()
        {
            Write = w;
        }

        public PropertyConversion(int len)
            : base()
        {
            Length = len;
        }

        /// <summary>
        /// This overload sets a fixed length and whether that length is itself written. It is used
        /// as (20, false) for the SHA1 fields.
        /// </summary>
        public PropertyConversion(int len, bool writeLen)
            : base()
        {
            Length = len;
            WriteLength = writeLen;
        }
    }
}
