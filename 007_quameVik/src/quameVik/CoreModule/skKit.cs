using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace quameVik.CoreModule
{
    /// <summary>
    /// The default colours and font of the skin's panels.
    /// </summary>
    public static class DefaultStyle
    {
        public static readonly Color C1 = Color.FromArgb(34, 35, 36);
        public static readonly Color C10 = Color.FromArgb(229, 229, 229);
        public static readonly Font F1 = new Font(SystemFonts.DefaultFont.FontFamily, 9f);
    }

    /// <summary>
    /// Skin images by name, from the embedded resources (MyResource).
    /// </summary>
    public class ResourceLoad
    {
        public static readonly ResourceLoad skResource = new ResourceLoad();

        public Image getImageByName(string name)
        {
            return MyResource.GetImage(name);
        }
    }

    public static class skViewCommon
    {
        /// <summary>
        /// The value kept within min and max.
        /// </summary>
        public static int MinMax(int value, int min, int max)
        {
            return Math.Max(min, Math.Min(max, value));
        }
    }

    public static class skGetTime
    {
        public static DateTime GetLocalTime()
        {
            return DateTime.Now;
        }
    }

    public static class skBasePen
    {
        /// <summary>
        /// Gives the pen the shadow colour and width.
        /// </summary>
        public static void MakeShadowPen(System.Drawing.Pen pen, Color color, int width)
        {
            pen.Color = color;
            pen.Width = width;
        }
    }

    public static class skControlGlobal
    {
        private static readonly List<skControlKey> mListControl = new List<skControlKey>();

        /// <summary>
        /// The key editors registered for a key type.
        /// </summary>
        public static List<skControlKey> GetListControlByType(skKeyType type)
        {
            return mListControl.FindAll(c => c.skKeyType == type);
        }
    }
}
