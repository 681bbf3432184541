using System.Drawing;

namespace quameVik.CoreModule
{
    public partial class skTextBox
    {
        /// <summary>
        /// True while the box takes typed text (not read only).
        /// </summary>
        public bool skInputMode
        {
            get { return mTextBox != null && !mTextBox.ReadOnly; }
            set { if (mTextBox != null) mTextBox.ReadOnly = !value; }
        }

        public string skToolTipText
        {
            get { return skToolTip; }
            set { skToolTip = value; }
        }

        public int skMaxLength
        {
            get { return mTextBox == null ? 0 : mTextBox.MaxLength; }
            set { if (mTextBox != null) mTextBox.MaxLength = value; }
        }

        public bool UseSystemPasswordChar
        {
            get { return mTextBox != null && mTextBox.UseSystemPasswordChar; }
            set { if (mTextBox != null) mTextBox.UseSystemPasswordChar = value; }
        }

        public string skWordWrapText { get; set; }
        public Color skWordWrapTextColor { get; set; }
        public skTextState skWordWrapTextState { get; set; }
        public string skEmptyText { get; set; }
        public Color skEmptyTextColor { get; set; }
        public string skTipsText { get; set; }
        public string skErrorText { get; set; }
        public bool skHasErrorState { get; set; }
        public Color HasErrorBackgroundColor { get; set; }
        public Color HasErrorBorderColor { get; set; }
        public Color HasErrorForeColor { get; set; }
        public Color FocusedBorderColor { get; set; }
        public Color HoveredBorderColor { get; set; }
    }
}
