/*
 * Plain data holder that pairs an avatar image with its URL, local path, update time and icon
 * cache string.
 */
namespace quameVik.Android
{
    using System.Drawing;
    using System.Runtime.CompilerServices;

    public class AirAvatar
    {
        public string URL;
        public string LocalPath;
        public long LastUpdateTime;
        public System.Drawing.Image Avatar;
        public string IconCache;

        [MethodImpl(MethodImplOptions.NoInlining)]
        public AirAvatar()
        {
            // Strings start empty rather than null, while Avatar stays null until it is assigned.
            this.URL = string.Empty;
            this.LocalPath = string.Empty;
            this.IconCache = string.Empty;
        }
    }
}
