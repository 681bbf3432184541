/*
 * Supplies the named colors the skinned controls refer to, such as the under-page background,
 * label, button and shadow colors and a few palette entries. Each getter shown returns
 * Color.Empty, whose IsEmpty is true and whose ARGB value is zero. A caller that paints with one
 * of these gets a fully transparent color unless it checks IsEmpty and picks its own.
 */
using System.Windows.Forms;
using System.Drawing;

namespace quameVik.CoreModule
{
    public class MyColor
    {
        public static Color UnderPageBackgroundColor
        {
            get { return Color.Empty; }
        }

        public static Color LabelColor
        {
            get { return Color.Empty; }
        }

        public static Color ButtonColor
        {
            get { return Color.Empty; }
        }
        public static Color Silver
        {
            get
            {
                return Color.Empty;
            }
        }

        public static Color DarkGreen
        {
            get
            {
                return Color.Empty;
            }
        }

        public static Color Gold
        {
            get
            {
                return Color.Empty;
            }
        }

        public static Color LightBlue
        {
            get
            {
                return Color.Empty;
            }
        }


        public static Color DarkBlue
        {
            get
            {
                return Color.Empty;
            }
        }

        public static Color ShadowColor
        {
            get
            {
                return Color.Empty;
            }
        }
    }
}
