using System;

namespace FileTransferCommon
{
    /*
     * Request and response parameters of the commands that FileStatus, StartUpload, UploadBlock,
     * UserStatus and GetTime (FileTransferCommon.cs) do not cover. Command ids:
     *      0 = StartUpload, 1 = UploadBlock, 2 = FileStatus, 3 = UserStatus, 4 = StartDownload,
     *      5 = DownloadBlock, 6 = DownloadFile, 7 = FileList, 8 = DeleteFile, 9 = CreateUser,
     *      10 = GetTime
     */

    /// <summary>
    /// Parameters for retrieving the current timestamp on the server. No parameters.
    /// </summary>
    public class GetTimeRequestParameters : CommonRequestParameters
    {
        public GetTimeRequestParameters()
            : base(10) //Command: GetTime
        { }

        public GetTimeRequestParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }
    }

    /// <summary>
    /// Request parameters for the file status command (answered by FileStatusResponseParameters).
    /// </summary>
    public class FileStatusRequestParameters : CommonRequestParameters
    {
        [PropertyConversion]
        public int fileId;

        public FileStatusRequestParameters(int fileId)
            : base(2) //Command: FileStatus
        {
            this.fileId = fileId;
        }

        public FileStatusRequestParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }
    }

    /// <summary>
    /// Request parameters for starting the download of a complete file.
    /// </summary>
    public class StartDownloadRequestParameters : CommonRequestParameters
    {
        [PropertyConversion]
        public int fileId;

        public StartDownloadRequestParameters(int fileId)
            : base(4) //Command: StartDownload
        {
            this.fileId = fileId;
        }

        public StartDownloadRequestParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }
    }

    /// <summary>
    /// Response parameters for the StartDownload command: what is needed to download the blocks
    /// and to check the complete file.
    /// </summary>
    public class StartDownloadResponseParameters : CommonResponseParameters
    {
        [PropertyConversion]
        public long fileSize;
        [PropertyConversion]
        public int blockSize;
        [PropertyConversion]
        public int numberOfBlocks;
        [PropertyConversion(20, false)]
        public byte[] fileSHA;
        [PropertyConversion(false)]
        public int fileNameLength;
        [PropertyConversion]
        public string fileName = "";
        [PropertyConversion(false)]
        public int customDataLength;
        [PropertyConversion]
        public string customData = "";

        public StartDownloadResponseParameters(long size, int blockSize, int noOfBlocks, byte[] sha, string name, string custom)
            : base()
        {
            this.fileSize = size;
            this.blockSize = blockSize;
            this.numberOfBlocks = noOfBlocks;
            this.fileSHA = sha;
            this.fileName = name;
            this.customData = custom;
        }

        public StartDownloadResponseParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }
    }

    /// <summary>
    /// Request parameters for downloading a single block of a file.
    /// </summary>
    public class DownloadBlockRequestParameters : CommonRequestParameters
    {
        [PropertyConversion]
        public int fileId;
        [PropertyConversion]
        public int blockId;

        public DownloadBlockRequestParameters(int fileId, int blockId)
            : base(5) //Command: DownloadBlock
        {
            this.fileId = fileId;
            this.blockId = blockId;
        }

        public DownloadBlockRequestParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }
    }

    /// <summary>
    /// Response parameters for the DownloadBlock command: the block and its SHA1 hash as uploaded.
    /// </summary>
    public class DownloadBlockResponseParameters : CommonResponseParameters
    {
        [PropertyConversion(20, false)]
        public byte[] blockSHA;
        [PropertyConversion(false)]
        public int fileDataLength;
        [PropertyConversion]
        public byte[] fileData;

        public DownloadBlockResponseParameters(byte[] sha, byte[] data)
            : base()
        {
            this.blockSHA = sha;
            this.fileData = data;
        }

        public DownloadBlockResponseParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }
    }

    /// <summary>
    /// Request parameters for downloading a complete file with one request.
    /// </summary>
    public class DownloadFileRequestParameters : CommonRequestParameters
    {
        [PropertyConversion]
        public int fileId;

        public DownloadFileRequestParameters(int fileId)
            : base(6) //Command: DownloadFile
        {
            this.fileId = fileId;
        }

        public DownloadFileRequestParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }
    }

    /// <summary>
    /// Response parameters for the DownloadFile command: the complete file.
    /// </summary>
    public class DownloadFileResponseParameters : CommonResponseParameters
    {
        [PropertyConversion(20, false)]
        public byte[] fileSHA;
        [PropertyConversion(false)]
        public int fileNameLength;
        [PropertyConversion]
        public string fileName = "";
        [PropertyConversion(false)]
        public int fileDataLength;
        [PropertyConversion]
        public byte[] fileData;

        public DownloadFileResponseParameters(byte[] sha, string name, byte[] data)
            : base()
        {
            this.fileSHA = sha;
            this.fileName = name;
            this.fileData = data;
        }

        public DownloadFileResponseParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }
    }

    /// <summary>
    /// Request parameters for listing the user's files: those with the given status (0 = any)
    /// whose custom data contains the custom query (empty = any).
    /// </summary>
    public class FileListRequestParameters : CommonRequestParameters
    {
        [PropertyConversion]
        public int fileStatus;
        [PropertyConversion(false)]
        public int customQueryLength;
        [PropertyConversion]
        public string customQuery = "";

        public FileListRequestParameters(int fileStatus, string customQuery)
            : base(7) //Command: FileList
        {
            this.fileStatus = fileStatus;
            this.customQuery = customQuery;
        }

        public FileListRequestParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }
    }

    public class FileListResponseParameters : CommonResponseParameters
    {
        [PropertyConversion(false)]
        public int fileIdsCount;
        [PropertyConversion]
        public int[] fileIds;

        public FileListResponseParameters(int[] fileIds)
            : base()
        {
            this.fileIds = fileIds;
        }

        public FileListResponseParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }
    }

    public class DeleteFileRequestParameters : CommonRequestParameters
    {
        [PropertyConversion]
        public int fileId;

        public DeleteFileRequestParameters(int fileId)
            : base(8) //Command: DeleteFile
        {
            this.fileId = fileId;
        }

        public DeleteFileRequestParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }
    }

    /// <summary>
    /// Response parameters for the DeleteFile command: the status of the file afterwards
    /// (0 = Non-Existing, 3 = Deleting).
    /// </summary>
    public class DeleteFileResponseParameters : CommonResponseParameters
    {
        [PropertyConversion]
        public int fileStatus;

        public DeleteFileResponseParameters(int fileStatus)
            : base()
        {
            this.fileStatus = fileStatus;
        }

        public DeleteFileResponseParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }
    }

    /// <summary>
    /// Request parameters for creating the user of the request header. The server checks the
    /// signature of the user's later requests with the signature key.
    /// </summary>
    public class CreateUserRequestParameters : CommonRequestParameters
    {
        [PropertyConversion(false)]
        public int signatureKeyLength;
        [PropertyConversion]
        public byte[] signatureKey;

        /// <summary>
        /// Creates default parameters (for sending the request); the sender sets signatureKey.
        /// </summary>
        public CreateUserRequestParameters()
            : base(9) //Command: CreateUser
        { }

        public CreateUserRequestParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }
    }

    /// <summary>
    /// Response parameters for the CreateUser command. No parameters.
    /// </summary>
    public class CreateUserResponseParameters : CommonResponseParameters
    {
        public CreateUserResponseParameters()
            : base()
        { }

        public CreateUserResponseParameters(byte[] data)
            : base()
        {
            parseByteArray(data);
        }
    }
}
