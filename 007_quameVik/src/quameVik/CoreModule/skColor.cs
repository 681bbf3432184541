/*
 * Forwards three named System.Drawing colors and both Color.FromArgb overloads through static
 * members, returning exactly what Color gives, so callers can use skColor wherever Color would be
 * used.
 */
using System.Drawing;

namespace quameVik.CoreModule
{
    /// <summary>
    /// 颜色类。
    /// </summary>
    public static class skColor
    {
        public static Color Empty => Color.Empty;

        public static Color Transparent => Color.Transparent;

        public static Color DodgerBlue => Color.DodgerBlue;

        public static Color FromArgb(int r, int g, int b)
        {
            return Color.FromArgb(r, g, b);
        }

        public static Color FromArgb(int a, int r, int g, int b)
        {
            return Color.FromArgb(a, r, g, b);
        }
    }
}
