using System;

namespace quameVik.CoreFoundation
{
    /// <summary>
    /// Progress of Utility.DownLoadFile: the bytes received so far of the whole length (0 when
    /// the server gives no length).
    /// </summary>
    public class DownLoadEventArgs : EventArgs
    {
        public DownLoadEventArgs(long length, long receiveLength)
        {
            Length = length;
            ReceiveLength = receiveLength;
        }

        public long Length { get; private set; }

        public long ReceiveLength { get; private set; }
    }
}
