/*
 * Plain settings record for a store entry: a URL with extra URL parameters, an open type and
 * position, a creation time, default and checked icon URLs for PC and Mac, and local paths for the
 * PC icons.
 */
namespace quameVik.Android
{
    using System.Runtime.CompilerServices;

    public class AirStoreConfig
    {
        public string URL;
        public int OpenType;
        public int Position;
        public string PCDefaultIconUrl;
        public string PCCheckIconUrl;
        public string PCDefaultIconPath;
        public string PCCheckIconPath;
        public string MacDefaultIconUrl;
        public string MacCheckIconUrl;
        public string UrlParam;
        public string CreateTime;

        [MethodImpl(MethodImplOptions.NoInlining)]
        public AirStoreConfig()
        {
            this.URL = string.Empty;
            // OpenType defaults to 1 and Position is left at 0, while every string field starts
            // empty rather than null.
            this.OpenType = 1;
            this.PCDefaultIconUrl = string.Empty;
            this.PCCheckIconUrl = string.Empty;
            this.PCDefaultIconPath = string.Empty;
            this.PCCheckIconPath = string.Empty;
            this.MacDefaultIconUrl = string.Empty;
            this.MacCheckIconUrl = string.Empty;
            this.UrlParam = string.Empty;
            this.CreateTime = string.Empty;
        }
    }
}
