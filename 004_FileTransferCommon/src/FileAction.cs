using System;
using System.Threading;
using NetMQ;

namespace FileTransferCommon
{
    /// <summary>
    /// Results of an action, read after it has completed. On failure ErrorCode holds a
    /// FileTransferException.ErrorCodes value.
    /// </summary>
    public class ActionResults
    {
        public bool Success;
        public object Result;
        public int ErrorCode;
        public string ErrorMessage = "";
    }

    /// <summary>
    /// One command of the client. FileTransfer runs it in a BackgroundWorker: ExecuteCommand
    /// does the work on one request socket, a failure is stored with SetError, CloseSocket ends
    /// the action and OnActionCompleted reports it.
    /// </summary>
    public abstract class FileAction
    {
        protected FileTransfer FT;
        /// <summary>
        /// Timeout of each request of this action in seconds (FileTransfer.CommandTimeout, ...).
        /// </summary>
        protected int Timeout;
        private NetMQ.Sockets.RequestSocket socket;
        private ActionResults results = new ActionResults();
        private volatile bool cancelled;
        private ManualResetEvent finished = new ManualResetEvent(false);

        /// <summary>
        /// Raised when the action has completed, after it left the running actions.
        /// </summary>
        public event EventHandler ActionCompleted;

        protected FileAction(FileTransfer ft, int timeout)
        {
            FT = ft;
            Timeout = timeout;
        }

        public abstract void ExecuteCommand();

        public ActionResults GetActionResults()
        {
            return results;
        }

        public void SetError(int errorCode, string message)
        {
            results.Success = false;
            results.ErrorCode = errorCode;
            results.ErrorMessage = message;
        }

        protected void SetResult(object result)
        {
            results.Result = result;
            results.Success = true;
        }

        /// <summary>
        /// Asks the action to stop; it stops at its next request or while waiting for an answer.
        /// </summary>
        public void CancelAction()
        {
            cancelled = true;
        }

        protected void checkCancelled()
        {
            if (cancelled)
                throw new FileTransferException(FileTransferException.ErrorCodes.ActionCancelled);
        }

        /// <summary>
        /// Closes the socket at the end of the action, which has then ended.
        /// </summary>
        public void CloseSocket()
        {
            if (socket != null)
            {
                socket.Dispose();
                socket = null;
            }
            finished.Set();
        }

        /// <summary>
        /// Waits until the action has ended (its socket is closed).
        /// </summary>
        public void WaitForCompletion()
        {
            finished.WaitOne();
        }

        public void OnActionCompleted()
        {
            if (ActionCompleted != null)
            {
                ActionCompleted(this, EventArgs.Empty);
            }
        }

        /// <summary>
        /// Sends one request and returns the answer. An error code in the response header is
        /// thrown as a FileTransferException, and so is a missing answer after Timeout seconds.
        /// </summary>
        protected byte[] sendRequest(CommonRequestParameters request)
        {
            checkCancelled();
            if (socket == null)
                socket = FT.createNewSocket(Timeout);
            byte[] data = request.toByteArray(FT.User, FT.getRequestTimestamp(), FT.SignatureKey);
            if (!socket.TrySendFrame(TimeSpan.FromSeconds(Timeout), data))
                throw new FileTransferException(FileTransferException.ErrorCodes.NoResponse);

            byte[] reply;
            DateTime end = DateTime.Now.AddSeconds(Timeout);
            while (!socket.TryReceiveFrameBytes(TimeSpan.FromMilliseconds(100), out reply))
            {
                checkCancelled();
                if (DateTime.Now > end)
                    throw new FileTransferException(FileTransferException.ErrorCodes.NoResponse);
            }

            CommonResponseParameters header = new CommonResponseParameters();
            header.parseByteArray(reply);
            if (header.errorCode != 0)
                throw new FileTransferException((FileTransferException.ErrorCodes)header.errorCode);
            return reply;
        }
    }
}
