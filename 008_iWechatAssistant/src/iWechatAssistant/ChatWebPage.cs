/*
 * Static helpers that drive the embedded browser page showing chat history by sending JavaScript
 * calls through executejavalistorcomplex. Page paths are derived from the browser's local page
 * path by text replacement and cached in static fields. Each script helper tries its call once
 * and, if that throws, repeats the same call once, so a second failure reaches the caller.
 * WriteFile creates a file from bytes only when the file does not exist yet.
 */
using System;
using System.IO;
using System.Windows.Forms;
using Google.Protobuf.Collections;
using quameVik.CoreCefSharp;
using System.Web;
using Google.Protobuf;

namespace iWechatAssistant
{
    public static class ChatWebPage
    {
        static bool isInitingForm;          // 是否是正在初始化窗体

        static string chatOnWebPage = null;

        static string localChatWebPage = null;

        static string localChatWebPageDetail = null;

        /// <summary>
        /// Derived on first read by replacing every "WebChat" in the local page path with
        /// "WeChatDetail" and cached afterwards; while the result is empty it is recomputed on each
        /// read.
        /// </summary>
        public static string WebPagePathDetail
        {
            get
            {
                if (string.IsNullOrEmpty(localChatWebPageDetail))
                    localChatWebPageDetail = quameVik.CoreCefSharp.CefWebBrowser.LocalWebPagePath.Replace("WebChat", "WeChatDetail");
                return localChatWebPageDetail;
            }
        }

        /// <summary>
        /// Uses the same scheme with "WechatDefault"; if the base path contains no "WebChat", the
        /// cached value equals the base path.
        /// </summary>
        public static string WebPagePath
        {
            get
            {
                if (string.IsNullOrEmpty(localChatWebPage))
                    localChatWebPage = quameVik.CoreCefSharp.CefWebBrowser.LocalWebPagePath.Replace("WebChat", "WechatDefault");
                return localChatWebPage;
            }
        }

        /// <summary>
        /// 浏览器页面弹出框的路径
        /// </summary>
        public static string WebPagePopupPath
        {
            // This path is not cached, so each read returns the browser's current local page path.
            get
            {
                return quameVik.CoreCefSharp.CefWebBrowser.LocalWebPagePath;
            }
        }

        /// <summary>
        /// 初始化JS与浏览器交互页面
        /// </summary>
        /// <returns></returns>
        public static bool InitChatWebPage(object objReload)
        {
            return true;
        }

        static void WriteFile(string f, byte[] c)
        {
            // A null or empty path does nothing, and an existing file is left untouched, so bytes
            // are written only when the file is first created.
            if (!string.IsNullOrEmpty(f))
            {
                FileInfo fi = new FileInfo(f);
                if (fi.Exists)
                    return;
                else
                {
                    // The parent directory is created first because FileStream with
                    // FileMode.Create fails when the directory is missing.
                    var dri = new DirectoryInfo(fi.Directory.FullName);
                    if (!dri.Exists)
                        dri.Create();
                }

                if (!fi.Exists)
                {
                    // Write errors are swallowed, so the caller gets no signal that the file was
                    // not created.
                    try
                    {
                        using (var fs = new FileStream(f, FileMode.Create))
                            fs.Write(c, 0, c.Length);
                    }
                    catch { }
                }
            }
        }

        /// <summary>
        /// 执行JavaScript脚本
        /// </summary>
        /// <param name="webBrowser"></param>
        /// <param name="strJson"></param>
        public static void ShowChatOnWebPage(CefWebBrowser webBrowser, string strJson)
        {
            try
            {
                webBrowser.executejavalistorcomplex(strJson);
            }
            catch
            {
                webBrowser.executejavalistorcomplex(strJson);
            }
        }

        /// <summary>
        /// 清除所有聊天记录
        /// </summary>
        public static void ClearChatOnWebPage(CefWebBrowser webBrowser)
        {
            try
            {
                webBrowser.executejavalistorcomplex("ClearDivRows()");
            }
            catch
            {
                webBrowser.executejavalistorcomplex("ClearDivRows()");
            }
        }

        /// <summary>
        /// 显示加载历史消息的“加载更多”按钮
        /// </summary>
        /// <param name="webBrowser"></param>
        /// <param name="visible"></param>
        public static void ShowMoreButton(CefWebBrowser webBrowser, bool visible)
        {
            try
            {
                // The flag maps to the CSS visibility values, so true produces
                // ShowMoreButton('visible'); and false produces ShowMoreButton('hidden');.
                webBrowser.executejavalistorcomplex(string.Format("ShowMoreButton('{0}');", visible ? "visible" : "hidden"));
            }
            catch
            {
                webBrowser.executejavalistorcomplex(string.Format("ShowMoreButton('{0}');", visible ? "visible" : "hidden"));
            }
        }

        /// <summary>
        /// 播放音频
        /// </summary>
        /// <param name="webBrowser"></param>
        /// <param name="filePathOnPC">音频文件在PC机本机的路径</param>
        public static void PlayVoice(CefWebBrowser webBrowser, string filePathOnPC)
        {
            try
            {
                if (File.Exists(filePathOnPC))
                {
                    // Backslashes are doubled before quotes are escaped so that the path fits in a
                    // single-quoted JavaScript string, turning C:\v\a'b.amr into C:\\v\\a\'b.amr;
                    // in the reverse order, the backslash added for the quote would be doubled as
                    // well.
                    string strFilePathOnPC = filePathOnPC.Replace("\\", "\\\\").Replace("'", "\\'");
                    webBrowser.executejavalistorcomplex("PlayVoice('file:///" + strFilePathOnPC + "');");
                }
            }
            catch
            {
                // The retry checks File.Exists again, so a file removed between the two attempts
                // is skipped without any error.
                if (File.Exists(filePathOnPC))
                {
                    string strFilePathOnPC = filePathOnPC.Replace("\\", "\\\\").Replace("'", "\\'");
                    webBrowser.executejavalistorcomplex("PlayVoice('file:///" + strFilePathOnPC + "');");
                }
            }
        }

        /// <summary>
        /// 控制语音图标的动画
        /// </summary>
        /// <param name="webBrowser"></param>
        /// <param name="ID"></param>
        /// <param name="blnPlay"></param>
        public static void ControlVoiceView(CefWebBrowser webBrowser, string ID, bool blnPlay)
        {
            try
            {
                // Builds a call such as ControlVoiceView('abc',false); with the ID inserted
                // exactly as given between single quotes.
                webBrowser.executejavalistorcomplex("ControlVoiceView('" + ID + "'," + (blnPlay ? "true" : "false") + ");");
            }
            catch
            {
                webBrowser.executejavalistorcomplex("ControlVoiceView('" + ID + "'," + (blnPlay ? "true" : "false") + ");");
            }
        }
    }
}
