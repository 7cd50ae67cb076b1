using System;

namespace FileTransferCommon
{
    /// <summary>
    /// Error of a file transfer. The numeric code is stored on the action (FileAction.SetError)
    /// and is also the error code of the response header when the server refuses a request.
    /// </summary>
    public class FileTransferException : Exception
    {
        public enum ErrorCodes
        {
            NoError = 0,
            UnspecifiedException = 1,
            CouldNotCreateSocket = 2,
            CouldNotGetInitialTimestamp = 3,
            /// <summary>No answer from the server within the timeout.</summary>
            NoResponse = 4,
            UnknownCommand = 5,
            InvalidSignature = 6,
            /// <summary>The file id is not known (or not complete) on the server.</summary>
            UnknownFile = 7,
            /// <summary>The file id has no started transfer in the local database.</summary>
            UnknownTransfer = 8,
            InvalidBlockId = 9,
            /// <summary>The SHA1 hash of a block does not match its data.</summary>
            InvalidBlockSHA = 10,
            /// <summary>The SHA1 hash of the complete file does not match its data.</summary>
            InvalidFileSHA = 11,
            ActionCancelled = 12
        }

        public ErrorCodes Error { get; private set; }

        public FileTransferException(ErrorCodes error)
            : base(error.ToString())
        {
            Error = error;
        }

        public FileTransferException(ErrorCodes error, Exception inner)
            : base(error.ToString(), inner)
        {
            Error = error;
        }
    }
}
