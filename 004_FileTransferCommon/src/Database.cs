using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace FileTransferCommon
{
    /// <summary>
    /// The local store of the transfer state: what a started upload or download needs to go on
    /// with its blocks, also after a restart. A plain text file (dbFile), one line per transfer:
    /// FileId, FileSize, BlockSize, NumberOfBlocks, FileSHA (hex) and LocalPath, separated by tabs.
    /// </summary>
    public class Database
    {
        public class Transfer
        {
            public int fileId;
            public long fileSize;
            public int blockSize;
            public int numberOfBlocks;
            public byte[] fileSHA;
            /// <summary>
            /// The file being uploaded, or the file a download is written to.
            /// </summary>
            public string localPath;
        }

        private string dbFile;
        private Dictionary<int, Transfer> transfers = new Dictionary<int, Transfer>();

        public Database(string dbFile)
        {
            this.dbFile = dbFile;
            if (!File.Exists(dbFile))
                return;
            foreach (string line in File.ReadAllLines(dbFile))
            {
                string[] f = line.Split('\t');
                if (f.Length < 6)
                    continue;
                Transfer t = new Transfer();
                t.fileId = int.Parse(f[0]);
                t.fileSize = long.Parse(f[1]);
                t.blockSize = int.Parse(f[2]);
                t.numberOfBlocks = int.Parse(f[3]);
                t.fileSHA = Enumerable.Range(0, f[4].Length / 2).Select(i => Convert.ToByte(f[4].Substring(i * 2, 2), 16)).ToArray();
                t.localPath = f[5];
                transfers[t.fileId] = t;
            }
        }

        /// <summary>
        /// Returns the transfer of the file id, or null when none was started here.
        /// </summary>
        public Transfer getTransfer(int fileId)
        {
            lock (transfers)
            {
                Transfer t;
                return transfers.TryGetValue(fileId, out t) ? t : null;
            }
        }

        public void setTransfer(Transfer transfer)
        {
            lock (transfers)
            {
                transfers[transfer.fileId] = transfer;
                save();
            }
        }

        public void removeTransfer(int fileId)
        {
            lock (transfers)
            {
                if (transfers.Remove(fileId))
                    save();
            }
        }

        private void save()
        {
            File.WriteAllLines(dbFile, transfers.Values.Select(t => string.Join("\t", t.fileId, t.fileSize, t.blockSize,
                t.numberOfBlocks, BitConverter.ToString(t.fileSHA).Replace("-", ""), t.localPath)));
        }
    }
}
