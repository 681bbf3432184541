/*
 * Carries a message box's options in and its results out as plain fields. skMessageBox reads the
 * texts, picture, timers and flags while building itself, sets Window to the box, and on close
 * writes Checked and SourceText back.
 */
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;

namespace quameVik.CoreModule
{
    public class skMsgInfo
    {
        public string CheckBoxText;
        public string LinkLabelUrl;
        public string LinkLabelText;

        public string FirstButtonText;
        public string SecondButtonText;
        public string ThreeButtonText;
        public string ToolTipText;
        public skToolTipType ToolTipType;
        /// <summary>
        /// Shown inverted by the check box, and written back only when the box is cancelled.
        /// </summary>
        public bool Checked;
        public bool IsDelFile;
        public bool IsShowTip;
        public bool FirstButtonIsEnabledWhenCheckBoxChecked;
        public bool IsNeedConfirm;
        public Image Picture;
        public Size PictureSize;
        public string MessageDescription;
        public skBorderType FormBorderType;
        public skBorderRadius FormBorderRadius;
        public Size IconSize;
        public MessageBoxDefaultButton DefaultButton;
        public string ErrorMsg;
        public string InputText;
        public string SourceText;
        public string EmptyText;
        public bool IsPwdMode;
        public bool IsFirstButtonOnLeft;
        /// <summary>
        /// Whole seconds; 0 means no countdown, and only buttons with an OK result use it.
        /// </summary>
        public int OKTime;
        public int CancelTime;
        public Color OKColor;
        public Color CancelColor;
        public bool IsTimeout;
        public bool TopMost;
        public Icon FormIcon;
        public Form Window;
        public bool WindowCancel;
    }
}
