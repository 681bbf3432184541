/*
 * Holds the application's shared fonts. The static constructor runs once, on first use of the
 * class: it loads language data and the font files under the app's Res/ttf folder, then builds one
 * cached Font per role from the replacement family at sizes offset from the base size. The roles
 * are default, form, title, tool tip, button, selected button, cell, cell tool tip and cell
 * progress. The properties expose these roles, the CreateFont overloads build fonts on demand, and
 * the gdi32 imports can add or remove font resources at system level. An exception during setup is
 * logged and leaves the remaining cached fonts null.
 */
using System.Drawing;
using System.Drawing.Text;
using System.Collections.Generic;
using System;
using System.IO;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using quameVik.CoreFoundation;

namespace quameVik.CoreModule
{
    public static class MyFont
    {
        private static PrivateFontCollection fontCollection;

        /// <summary>
        /// GDI entry points that register or unregister a font file for the session, so other GDI
        /// calls can resolve its family; AddFontResource returns the number of fonts added, or zero
        /// on failure.
        /// </summary>
        [DllImport("gdi32.dll")]
        static extern int AddFontResource(string lpFileName);
        [DllImport("gdi32.dll")]
        static extern bool RemoveFontResource(string lpFileName);
        [DllImport("user32.dll", SetLastError = true)]
        public static extern int SendMessage(int hWnd, //handle to destination window
            int Msg, int wParam, int lParam);

        private static string g_DefaultFontFamily = "";

        /// <summary>
        /// Family name used for every cached font built in the static constructor;
        /// DefaultFontFamilyName checks whether it actually resolves.
        /// </summary>
        private static string g_ReplaceFontFamily = "方正展翔体";

        /// <summary>
        /// Base point size from which the role fonts are derived, for example title 9+3=12, cell
        /// 9-1=8 and cell progress 9-3=6.
        /// </summary>
        private static float g_DefaultFontSize = 9f;

        public static string DefaultFontFamily
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// The family the skinned forms use: the bundled family when it is installed, otherwise
        /// the system's default family.
        /// </summary>
        public static string DefaultFontFamilyName
        {
            get
            {
                // GDI+ substitutes another family when the requested name is not installed, so the
                // probe font's Name equals the requested name only if that family resolved; the
                // using block disposes the probe font.
                using (Font font = new Font(g_ReplaceFontFamily, g_DefaultFontSize))
                {
                    return font.Name == g_ReplaceFontFamily ? g_ReplaceFontFamily : SystemFonts.DefaultFont.FontFamily.Name;
                }
            }
        }

        public static string ReplaceFontFamily
        {
            get
            {
                return null;
            }
        }

        public static float DefaultFontSize
        {
            get
            {
                return 0;
            }
        }

        /// <summary>
        /// 默认字体
        /// </summary>
        public static Font DefaultFont
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// 面板显示的字体
        /// </summary>
        public static Font DefaultFormFont
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// 标题的字体
        /// </summary>
        public static Font DefaultTitleFont
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// 备注的字体
        /// </summary>
        public static Font DefaultFontToolTip
        {
            get
            {
                return null;
            }
        }


        /// <summary>
        /// 按钮的字体
        /// </summary>
        public static Font DefaultFontButton
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// 按钮的字体
        /// </summary>
        public static Font DefaultFontButtonSelected
        {
            get
            {
                return null;
            }
        }


        /// <summary>
        /// 列表中的字体
        /// </summary>
        public static Font DefaultFontCell
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// 列表中的字体
        /// </summary>
        public static Font DefaultFontCellToolTip
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// 列表中的字体
        /// </summary>
        public static Font DefaultFontCellProgress
        {
            get
            {
                return null;
            }
        }

        #region private font

        /// <summary>
        /// Cached role fonts, null until the static constructor assigns them. Static field
        /// initializers run before the static constructor body even though these appear later in
        /// the file, so the assignments made there are not overwritten.
        /// </summary>
        private static Font g_DefaultFont = null;
        private static Font g_DefaultFormFont = null;
        private static Font g_DefaultTitleFont = null;
        private static Font g_DefaultFontToolTip = null;
        private static Font g_DefaultFontButton = null;
        private static Font g_DefaultFontButtonSelected = null;
        private static Font g_DefaultFontCell = null;
        private static Font g_DefaultFontCellToolTip = null;
        private static Font g_DefaultFontCellProgress = null;

        #endregion

        /// <summary>
        /// 把字体加载到系统字体库中
        /// </summary>
        public static void AddFontToSystem(string fontFilePath)
        {
        }

        public static bool IsHarmonyFont(this Font font)
        {
            return true;
        }

        static MyFont()
        {
            try
            {
                // Language data and the font files are loaded first so the replacement family can
                // resolve when the role fonts are created below.
                LoadLang();

                LoadFont(Path.Combine(Folder.AppFolder, "Res/ttf"));

                // With the base size of 9 the sizes are: default 9, form 20 (fixed, not derived),
                // title 12, tool tip 8, button 8, selected button 7, cell 8, cell tool tip 7 and
                // cell progress 6.
                g_DefaultFont = CreateFont(g_ReplaceFontFamily, g_DefaultFontSize);
                g_DefaultFormFont = CreateFont(g_ReplaceFontFamily, 20f);
                g_DefaultTitleFont = CreateFont(g_ReplaceFontFamily, g_DefaultFontSize + 3f);
                g_DefaultFontToolTip = CreateFont(g_ReplaceFontFamily, g_DefaultFontSize - 1f);
                g_DefaultFontButton = CreateFont(g_ReplaceFontFamily, g_DefaultFontSize - 1f);
                g_DefaultFontButtonSelected = CreateFont(g_ReplaceFontFamily, g_DefaultFontSize - 2f);
                g_DefaultFontCell = CreateFont(g_ReplaceFontFamily, g_DefaultFontSize - 1f);
                g_DefaultFontCellProgress = CreateFont(g_ReplaceFontFamily, g_DefaultFontSize - 3f);
                g_DefaultFontCellToolTip = CreateFont(g_ReplaceFontFamily, g_DefaultFontSize - 2f);
                return;
            }
            catch (Exception e)
            {
                // A type initializer that throws would make every later use of MyFont fail with
                // TypeInitializationException. Catching here keeps the class usable, but any font
                // not assigned before the exception stays null.
                Common.LogException(e.ToString(), "MyFont:");
            }
        }

        public static void Init()
        {
        }

        /// <summary>
        /// Fonts keyed by name; like the other static initializers, this one runs before the static
        /// constructor body.
        /// </summary>
        static Dictionary<string, Font> Fonts = new Dictionary<string, Font>();

        /// <summary>
        /// 载入多语言
        /// </summary>
        public static void LoadLang()
        {
        }

        public static void LoadFont(string ttfDir)
        {
        }

        /// <summary>
        /// 初始 化应用程序字体
        /// </summary>
        private static bool InitDefaultFontFamily()
        {
            return true;
        }

        public static Font ReplaceFont(this Font font, string replaceFontName = "")
        {
            return null;
        }

        /// <summary>
        /// 根据传入的字体取相应字体的倾斜，加粗等
        /// </summary>
        public static Font CreateFont(Font textFont, bool isUnderline = false, bool isBold = false)
        {
            return null;
        }

        public static Font CreateFont(float fontSize, bool isBold = false, bool isUnderline = false)
        {
            return null;
        }

        public static Font CreateFont(string fontName, float fontSize, bool isBold = false, bool isUnderline = false, bool isItalic = false, string exFonstyle = "")
        {
            return null;
        }

        public static Font CreateFont(FontFamily fontFamily, float fontSize, bool isBold = false,
            bool isUnderline = false, bool isItalic = false)//!< 斜体（居右）
        {
            return null;
        }
    }
}
