/*
 * Declares static helpers for starting a live update, checking downloaded patch files and judging
 * a download complete. None of them keeps state or calls another, so they can be called in any
 * order. The three void methods have no statements and return at once without touching the file
 * system. Each method is marked NoInlining, so the JIT keeps it as its own call.
 */
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Windows.Forms;
using System.Management;

namespace iWechatAssistant
{
    /// <summary>
    /// 实现热更新补丁的HelperClass。
    /// </summary>
    public class LiveUpdateHelper
    {
        #region 启动在线更新
        /// <summary>
        /// 启动在线更新
        /// </summary>
        /// <param name="zipFile">升级压缩包路径</param>
        /// <param name="upgradeFolder">升级文件下载目录</param>
        /// <param name="softPath">软件路径</param>
        /// <param name="softVersion">软件版本</param>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void StartLiveUpdateExe(string zipFile, string upgradeFolder, string softPath, string softVersion)
        {
        }
        #endregion

        #region 热更新主程序检查更新Bat原文保留      
        /// <summary>
        /// 检查更新补丁文件
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void CheckUpgradFile()
        {
        }
        #endregion

        #region 检查下载的更新文件是否存在
        /// <summary>
        /// 检查下载的更新文件是否存在
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void CheckUpgradeFileExist()
        {
        }
        #endregion

        #region 检查更新文件是否完整
        /// <summary>
        /// 检查更新文件是否完整
        /// 取消对比文件，直接返回真
        /// </summary>
        /// <param name="strUpdateFile">客户端下载的更新文件</param>
        /// <param name="strServerFileLength">服务端文件长度</param>
        /// <returns></returns>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool CheckUpdateFileIsFull(string strUpdateFile, string strServerFileLength)
        {
            // Neither argument is read, so a null or empty path, a missing file or an unparsable
            // length still yields true.
            return true;
        }
        #endregion
    }
}
