/*
 * Opens skMessageBox in input mode with OK and Cancel buttons, optionally tied to an owner. The
 * clicked button is returned, and after OK the typed text is in info.SourceText.
 */
using System.Windows.Forms;

namespace quameVik.CoreModule
{
    public class skInputBox
    {
        /// <summary>
        /// 显示带文本框的Form
        /// </summary>
        /// <param name="msgText">信息</param>
        /// <param name="caption">标题</param>
        /// <param name="info">附加信息</param>
        /// <returns>提示框点击按钮的选项</returns>
        public static DialogResult Show(string msgText, string caption, skMsgInfo info)
        {
            // A null info is replaced with a fresh one inside ShowCore, so the caller then has no
            // object to read the typed text from.
            return skMessageBox.ShowCore(null, msgText, caption, MessageBoxButtons.OKCancel, null, info, true);
        }

        public static DialogResult Show(object owner, string msgText, string caption, skMsgInfo info)
        {
            return skMessageBox.ShowCore(owner, msgText, caption, MessageBoxButtons.OKCancel, null, info, true);
        }
    }
}
