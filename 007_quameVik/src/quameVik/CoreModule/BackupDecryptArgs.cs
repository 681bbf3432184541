/*
 * Carries one backup decryption's state as event data: device identifier, message, progress,
 * output folder, finish and failure flags, and an error code with text. The constructor sets every
 * field to an empty, zero, false or kSuccess value, so unset fields are never null.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameVik.CoreModule
{
    /// <summary>
    /// 解密WeChat机型备份事件消息
    /// </summary>
    [ComVisible(true)]
    public class BackupDecryptArgs : EventArgs
    {
        public string strMsg;
        /// <summary>
        /// 设备ID
        /// </summary>
        public string strIdentifier;
        /// <summary>
        /// 是否解密失败
        /// </summary>
        public bool isDecryptedFailure;
        /// <summary>
        /// 解密后备份文件目录路径
        /// </summary>
        public string strPath;
        /// <summary>
        /// 解密进度
        /// </summary>
        public int intProgress;
        /// <summary>
        /// 是否解密完成
        /// </summary>
        public bool isFinish;
        /// <summary>
        /// Starts at kSuccess; nothing here keeps it in step with isDecryptedFailure, so each is
        /// set separately.
        /// </summary>
        public DecipherWechatEnums errCode;
        public string errorMsg;

        [MethodImpl(MethodImplOptions.NoInlining)]
        public BackupDecryptArgs()
        {
            this.strMsg = string.Empty;
            this.strIdentifier = "";
            this.isDecryptedFailure = false;
            this.strPath = "";
            this.intProgress = 0;
            this.isFinish = false;
            this.errCode = DecipherWechatEnums.kSuccess;
            this.errorMsg = "";
        }
    }
}
