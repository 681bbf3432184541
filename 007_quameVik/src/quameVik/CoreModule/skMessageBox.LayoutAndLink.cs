using System;
using System.Drawing;
using System.Windows.Forms;

namespace quameVik.CoreModule
{
    public partial class skMessageBox
    {
        /// <summary>
        /// The box's kind, as set by the Show methods.
        /// </summary>
        protected string mName;

        /// <summary>
        /// The largest size the box may take: the screen's working area.
        /// </summary>
        protected Size mMaxSize;

        /// <summary>
        /// Makes the minimum size fit the row of buttons (with their gaps and margins) and caps the
        /// size at the screen's working area.
        /// </summary>
        protected virtual void AdjustMinSize()
        {
            mMaxSize = Screen.PrimaryScreen.WorkingArea.Size;
            int width = 0;
            foreach (skButton btn in mListBtn)
            {
                width += btn.Width + 10;
            }
            mMinSize = new Size(Math.Max(mMinSize.Width, width + 20), mMinSize.Height);
        }

        /// <summary>
        /// Lays the box out: the message at the top left (marginX, marginY) and the buttons in a
        /// row at the bottom right, buttonDiff apart and marginBottom above the bottom edge.
        /// </summary>
        protected virtual void AdjustBounds(int buttonDiff, int marginX, int marginY, int marginBottom)
        {
            diffButton = buttonDiff;
            diffX = marginX;
            diffY = marginY;
            if (mPointTxt == null)
            {
                mMessage.Location = new Point(diffX, diffY);
            }
            int x = mMinSize.Width - diffX;
            for (int i = mListBtn.Count - 1; i >= 0; i--)
            {
                skButton btn = mListBtn[i];
                x -= btn.Width;
                btn.Location = new Point(x, mMinSize.Height - marginBottom - btn.Height - diffY);
                btn.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
                x -= diffButton;
            }
        }

        /// <summary>
        /// The link button under the message; hidden when there is no address.
        /// </summary>
        protected virtual skButton CreateLink(string url, skMsgInfo info)
        {
            skButton link = new skButton
            {
                Name = "btnLink",
                Text = info.LinkLabelText,
                Visible = !string.IsNullOrEmpty(url),
                AutoSize = false,
                ForeColor = skGlobal.SkinColor.LabelTextHover,
                TextHorAlign = ContentAlignment.MiddleLeft,
            };
            link.Click += new EventHandler(OnLinkLabelClick);
            return link;
        }
    }
}
