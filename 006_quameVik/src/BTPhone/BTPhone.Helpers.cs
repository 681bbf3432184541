using System.Drawing;
using System.IO;
using quameVik.CoreFoundation;

namespace BTPhone
{
    // Helpers that BTPhone's windows name and that no file of the first commit declares.

    /// <summary>
    /// Log lines of the windows; they go to the program's log (Common.Log).
    /// </summary>
    public static class Log
    {
        public static void WriteLine(string text)
        {
            Common.Log(text);
        }

        public static void WriteLine(string tag, string text)
        {
            Common.Log(tag + ": " + text);
        }
    }

    /// <summary>
    /// Log lines of the phone screen windows; they go to the program's log (Common.Log).
    /// </summary>
    public static class LogPhone
    {
        public static void WriteLine(string text)
        {
            Common.Log(text);
        }
    }

    public static class Theme
    {
        public static readonly Color GrayColor = Color.Gray;
    }

    public static class DesignColor
    {
        public static readonly Color GrayColor = Color.Gray;
        public static readonly Color GrayLineColor = Color.LightGray;
        public static readonly Color LineMouseDownColor = Color.DarkGray;
        public static readonly Color LineMouseOnColor = Color.Silver;
    }

    public static class Mac
    {
        /// <summary>
        /// The height of the main window's title bar (skForm's default).
        /// </summary>
        public const int HEADER_HEIGHT = 35;
    }

    public enum SwitchTitle
    {
        Install,
        Start
    }

    /// <summary>
    /// The install/start switch of the script manager.
    /// </summary>
    public static class Switch
    {
        /// <summary>
        /// Handlers run once by the switch button (frmScript.btnSwitch_Click).
        /// </summary>
        public static System.EventHandler OpenSwitch;

        public static void ShowClick(SwitchTitle title)
        {
        }
    }

    public static class ImageExtensions
    {
        /// <summary>
        /// The image held in a resource's bytes.
        /// </summary>
        public static Image ToImage(this byte[] data)
        {
            return Image.FromStream(new MemoryStream(data));
        }
    }
}
