using quameVik.CoreFoundation;

namespace quameVik.CoreModule
{
    /// <summary>
    /// The base of BTPhone's windows: an skForm with the members those windows use (the move
    /// switch, the display strings and the online state).
    /// </summary>
    public class frmBase : skForm
    {
        protected bool mIsOnLine;

        /// <summary>
        /// Whether the window can be dragged: skFormBase's move switch.
        /// </summary>
        protected bool canDrag
        {
            get { return mCanBeMove; }
            set { mCanBeMove = value; }
        }

        protected void SetLanguageInterface()
        {
            if (this.Language == null)
            {
                this.Language = new LanguageInterface();
            }
        }

        /// <summary>
        /// The display string of a language id; an id the strings lack gives the id itself.
        /// </summary>
        protected string GetMsgByLID(string lid)
        {
            this.SetLanguageInterface();
            return this.Language.GetString(lid);
        }

        protected void SetOnLineState(bool isOnLine)
        {
            mIsOnLine = isOnLine;
        }
    }
}
