namespace quameVik.CoreModule
{
    /// <summary>
    /// What the script manager (BTPhone's frmScript) reads of a downloadable script.
    /// </summary>
    public partial class scActionItem
    {
        public string name;
        public string savename;
        public string url;
        public string IconUrl;
        public string IconUrl2;
        public string FullPath;
        public int state;
    }

    /// <summary>
    /// What the script manager (BTPhone's frmScript) reads of an installed script.
    /// </summary>
    public partial class scActionInfo
    {
        public string name;
        public string version;
        public string predate;
        public string regdate;
        public string lastupdate;
        public string system;
        public string supportUrl;
        public string buyUrl;
        public int state;
        public bool CanHideVersion;
        public bool IsRuning;
        public bool IsAvaliable;

        /// <summary>
        /// An expired version (CanHideVersion) is not OK.
        /// </summary>
        public bool IsVersionOK()
        {
            return !CanHideVersion;
        }
    }
}
