using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace quameVik.CoreModule
{
    public partial class skLabel
    {
        /// <summary>
        /// Text is what the label draws (skText): callers set either.
        /// </summary>
        public override string Text
        {
            get { return base.Text; }
            set
            {
                base.Text = value;
                skText = value ?? "";
            }
        }

        public ContentAlignment TextAlign
        {
            get { return skTextAlign; }
            set { skTextAlign = value; }
        }

        public ContentAlignment TextHorAlign
        {
            get { return skTextAlign; }
            set { skTextAlign = value; }
        }

        public ContentAlignment TextVerAlign
        {
            get { return skTextAlign; }
            set { skTextAlign = value; }
        }

        public Color HoverForecolor
        {
            get { return skTextColorHover; }
            set { skTextColorHover = value; }
        }

        public Color PressForecolor
        {
            get { return skTextColorDown; }
            set { skTextColorDown = value; }
        }

        public string ToolTipText
        {
            get { return skToolTip; }
            set { skToolTip = value; }
        }

        public string StateSplit
        {
            get { return skSplitString; }
            set { skSplitString = value; }
        }

        /// <summary>
        /// Cuts text that does not fit with an ellipsis.
        /// </summary>
        public bool skAutoCut { get; set; }

        /// <summary>
        /// Lays out the special texts: each one's Region is where its first occurrence in the
        /// label's single line of text is drawn, so a press there finds it.
        /// </summary>
        protected virtual void LayoutSpecial()
        {
            Font font = mTextFont ?? Font;
            int left = (int)((mMarginHorizontal) / 2f);
            int top = (int)((mMarginVertical) / 2f);
            TextFormatFlags flags = TextFormatFlags.SingleLine | TextFormatFlags.NoPadding;
            // OnPaint draws with the default padding, which puts the text in by a third of what it
            // adds to a measured width (3 of 9 px under Mono).
            left += (TextRenderer.MeasureText(mText, font, new Size(int.MaxValue, int.MaxValue), TextFormatFlags.SingleLine).Width - TextRenderer.MeasureText(mText, font, new Size(int.MaxValue, int.MaxValue), flags).Width) / 3;
            foreach (skItemInfo special in mDictSpecial.Values)
            {
                special.Region = Rectangle.Empty;
            }
            Dictionary<int, string> found = FindText(mText);
            foreach (int index in SortIndex(found))
            {
                skItemInfo item = mDictSpecial[found[index]];
                if (item.Region != Rectangle.Empty)
                {
                    continue;
                }
                // Measured through the special, as a measure leaves out the spaces that end a text.
                Size before = TextRenderer.MeasureText(mText.Substring(0, index + found[index].Length), font, new Size(int.MaxValue, int.MaxValue), flags);
                Size size = TextRenderer.MeasureText(found[index], item.DrawFont ?? font, new Size(int.MaxValue, int.MaxValue), flags);
                item.IndexText = index;
                item.Region = new Rectangle(left + before.Width - size.Width, top, size.Width, size.Height);
            }
        }
    }
}
