using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;

namespace quameVik.CoreModule
{
    /// <summary>
    /// The skin's shared colours, images and sizes. No skin art is in the repo, so each image is a
    /// blank placeholder.
    /// </summary>
    public static class skGlobal
    {
        public static readonly skSkinColor SkinColor = new skSkinColor();
        public static readonly skSkinInfo AppSkinInfo = new skSkinInfo();
        public static readonly skMainWindowInfo AppMainWindow = new skMainWindowInfo();

        public const int TportflionWidth = 360;
        /// <summary>
        /// The message area of a message box is 77% of this high: it ends above the input box's
        /// text field, which skMessageBox puts 61 px down its 140-px box.
        /// </summary>
        public const int TportflionHeight = 60;
        public const int TportflionBtnWidth = 80;
        /// <summary>
        /// Taken from the width that a message box's buttons count for: negative, so that a box
        /// of two buttons (320 px) holds the input box's 298-px text field.
        /// </summary>
        public const int TportflionMinDiffWidth = -80;
        public const int TportflionMinPictureboxHeight = 20;
        public const int TportflionMinBottombarHeight = 40;

        /// <summary>
        /// A blank (fully transparent) image standing in for missing skin art.
        /// </summary>
        public static Bitmap BlankImage(int width, int height)
        {
            return new Bitmap(width, height, PixelFormat.Format32bppArgb);
        }
    }

    public class skSkinColor
    {
        public Color LabelTextNormal = Color.FromArgb(34, 35, 36);
        public Color LabelTextHover = Color.FromArgb(0, 122, 255);
        public Color LabelTextPressed = Color.FromArgb(0, 90, 200);
        public Color LabelStringBorder = Color.FromArgb(229, 229, 229);
        public Color MessageDescriptionTextNormal = Color.Gray;
        public Color TransportColor = Color.Transparent;
        public Color ButtonTextNormal = Color.FromArgb(34, 35, 36);
        public Image ButtonOK = skGlobal.BlankImage(4, 1);
        public Image ButtonCancel = skGlobal.BlankImage(4, 1);
        public skImageState ButtonOKState = skImageState.Normal;
        public skImageState ButtonCancelState = skImageState.Normal;
        public Image CheckBoxChecked = skGlobal.BlankImage(16, 16);
        public Image CheckBoxUnChecked = skGlobal.BlankImage(16, 16);
        public Color SkinCommonColor1 = Color.FromArgb(0, 122, 255);
        public Color SkinCommonColor31 = Color.White;
        public Color SkinCommonColor32 = Color.FromArgb(229, 229, 229);
        public Color TextBoxEmptyTextColor = Color.Gray;
        public Color InputControlSkyBorderRectangle = Color.FromArgb(0, 122, 255);
        public Color InputControlSkyBorderRectangleBackground = Color.White;
        public Color InputControlSkyBorderTextForground = Color.FromArgb(34, 35, 36);
        public Color InputControlErrorBorderRectangle = Color.Red;
        public Color InputControlErrorBorderRectangleBackground = Color.White;
        public Color InputControlErrorBorderTextForground = Color.Red;
    }

    public class skSkinInfo
    {
        public skSkinColor SkinColor = skGlobal.SkinColor;
    }

    public class skMainWindowInfo
    {
        /// <summary>
        /// True when the main window keeps the system's own frame instead of the skin's.
        /// </summary>
        public bool skUseSystemWindow;
    }

    public class skImageList
    {
        public static readonly skImageList GlobalImageList = new skImageList();

        public Image PictureBoxCheckBoxSelectedNormal = skGlobal.BlankImage(16, 16);
    }

    /// <summary>
    /// Images of the message and notice boxes (blank placeholders: no art is in the repo).
    /// </summary>
    public static class csImageSource
    {
        public static readonly Image AlertDialogBackground = skGlobal.BlankImage(8, 8);
        public static readonly Image MsgNoticeBg = skGlobal.BlankImage(8, 8);
    }

    /// <summary>
    /// Texts of the message boxes. General is the place in a button's text where a countdown such
    /// as "(3)" is put.
    /// </summary>
    public static class skString
    {
        public const string General = "{t}";
        public const string buttonTextOK = "OK";
        public const string buttonTextCancel = "Cancel";
        public const string buttonTextYES = "Yes";
        public const string buttonTextNO = "No";
        public const string rename003 = "Enter a name";
        public const string rename009 = "15 characters at most";
    }

    public static class skConst
    {
        /// <summary>
        /// Height of the band at the top and bottom edges of a borderless form in which a press
        /// resizes it from the corner instead of the side.
        /// </summary>
        public const int TportflionMoveHeight = 10;
    }

    /// <summary>
    /// Scales sizes and points from 96 DPI to the screen's DPI.
    /// </summary>
    public static class skDPI
    {
        public static int GetSystemDpi()
        {
            using (Graphics g = Graphics.FromHwnd(IntPtr.Zero))
            {
                return (int)g.DpiX;
            }
        }

        public static float Scale
        {
            get { return GetSystemDpi() / 96f; }
        }
    }

    public static class skSize
    {
        public static int SetDPIWidth(int width)
        {
            return (int)(width * skDPI.Scale);
        }

        public static int SetDPIHeight(int height)
        {
            return (int)(height * skDPI.Scale);
        }

        public static Size SetDPISize(Size size)
        {
            return new Size(SetDPIWidth(size.Width), SetDPIHeight(size.Height));
        }

        public static Size SetSimpleDPISize(Size size)
        {
            return SetDPISize(size);
        }

        public static float SetFontSize(float size)
        {
            return size;
        }

        /// <summary>
        /// The size a form returns to; a value that is not a Size gives the form's minimum.
        /// </summary>
        public static Size SetFormSize(object size)
        {
            return size is Size ? (Size)size : Size.Empty;
        }
    }

    public partial class skPoint
    {
        public static int SetPointX(int x)
        {
            return skSize.SetDPIWidth(x);
        }

        public static int SetPointY(int y)
        {
            return skSize.SetDPIHeight(y);
        }

        /// <summary>
        /// The location a form returns to; a value that is not a Point gives the origin.
        /// </summary>
        public static Point SetFormLocation(object location)
        {
            return location is Point ? (Point)location : Point.Empty;
        }
    }

    public static class skCursor
    {
        public static Cursor Default { get { return Cursors.Default; } }
        public static Cursor SizeNWSE { get { return Cursors.SizeNWSE; } }
        public static Cursor SizeNESW { get { return Cursors.SizeNESW; } }
        public static Cursor SizeWE { get { return Cursors.SizeWE; } }
        public static Cursor SizeNS { get { return Cursors.SizeNS; } }
    }

    public static class skCommon
    {
        /// <summary>
        /// The form's client area in screen coordinates.
        /// </summary>
        public static Rectangle GetClientRectangle(Form form)
        {
            return form.RectangleToScreen(form.ClientRectangle);
        }

        /// <summary>
        /// The working area of the screen.
        /// </summary>
        public static Rectangle GetScreenRectangle()
        {
            return Screen.PrimaryScreen.WorkingArea;
        }

        public static Rectangle GetScreenRectangle(Form form)
        {
            return form.Bounds;
        }
    }

    /// <summary>
    /// Window messages the borderless forms send or handle.
    /// </summary>
    public static class WindowMessages
    {
        public const int gvSysComand = 0x0112;
        public const int gvScMove = 0xF010;
        public const int gvWmNcHitTest = 0x0084;
    }

    /// <summary>
    /// The answers to WM_NCHITTEST.
    /// </summary>
    public static class WM_NCHITTEST
    {
        public const int HTCLIENT = 1;
        public const int HTCAPTION = 2;
        public const int HTLEFT = 10;
        public const int HTRIGHT = 11;
        public const int HTTOP = 12;
        public const int HTTOPLEFT = 13;
        public const int HTTOPRIGHT = 14;
        public const int HTBOTTOM = 15;
        public const int HTBOTTOMLEFT = 16;
        public const int HTBOTTOMRIGHT = 17;
    }

    public static class skApi
    {
        [System.Runtime.InteropServices.DllImport("user32.dll")]
        public static extern bool ReleaseCapture();

        [System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint = "SendMessageA")]
        public static extern IntPtr SendMessage(IntPtr hWnd, int msg, IntPtr wParam, IntPtr lParam);
    }

    public static class UtilWin32
    {
        [System.Runtime.InteropServices.DllImport("user32.dll")]
        public static extern bool ShowCaret(IntPtr hWnd);

        [System.Runtime.InteropServices.DllImport("user32.dll")]
        public static extern bool HideCaret(IntPtr hWnd);

        [System.Runtime.InteropServices.DllImport("user32.dll")]
        public static extern bool SetCaretPos(int x, int y);

        [System.Runtime.InteropServices.DllImport("user32.dll")]
        public static extern bool DestroyCaret();
    }

    public static class UtilMouse
    {
        public static bool IsMouseEnter(Control control)
        {
            return control.ClientRectangle.Contains(GetMousePosition(control));
        }

        public static Point GetMousePosition(Control control)
        {
            return control.PointToClient(Control.MousePosition);
        }
    }

    public static class UtilText
    {
        /// <summary>
        /// The text, or an empty string for null.
        /// </summary>
        public static string GetString(string text)
        {
            return text ?? string.Empty;
        }
    }

    public static class UtilColor
    {
        /// <summary>
        /// The colour blended half way towards the shadow colour.
        /// </summary>
        public static Color DarkDrawColor(Color color, Color shadow)
        {
            return Color.FromArgb(color.A, (color.R + shadow.R) / 2, (color.G + shadow.G) / 2, (color.B + shadow.B) / 2);
        }
    }

    public static class skFontExtensions
    {
        /// <summary>
        /// The size of the text drawn in this font.
        /// </summary>
        public static Size GetSize(this Font font, string text)
        {
            return TextRenderer.MeasureText(text ?? string.Empty, font);
        }
    }

    /// <summary>
    /// Builds the special text of a label.
    /// </summary>
    public static class AntSocket
    {
        public static skContentFormat AddText(string text, string key, bool isLink, bool isBold, bool isItalic, bool isUnderline)
        {
            FontStyle style = (isBold ? FontStyle.Bold : 0) | (isItalic ? FontStyle.Italic : 0) | (isUnderline ? FontStyle.Underline : 0);
            skContentFormat format = new skContentFormat(text);
            format.AddItem(new skItemInfo
            {
                Key = key,
                Text = key,
                Value = isLink ? key : "",
                DrawFont = new Font(SystemFonts.DefaultFont, style),
                IndexText = text.IndexOf(key),
                Type = isLink ? 1 : 0
            });
            return format;
        }
    }

    /// <summary>
    /// A form of the old skin whose topmost state is kept apart from TopMost.
    /// </summary>
    public class skiWiFormBorder : Form
    {
        public bool IsTopMost { get; set; }
    }

    public static class DrawHelper
    {
        public static bool isApple
        {
            get { return Environment.OSVersion.Platform == PlatformID.MacOSX; }
        }
    }

    public static class App
    {
        /// <summary>
        /// Draws the text line by line in the area, with lineSpacing extra pixels between lines,
        /// each line aligned as textAlign says across the area's width.
        /// </summary>
        public static void DrawText(Graphics g, string text, Font font, Color color, bool wordWrap, Rectangle area, ContentAlignment textAlign, int lineSpacing)
        {
            TextFormatFlags flags = TextFormatFlags.NoPrefix | TextFormatFlags.SingleLine;
            if (textAlign == ContentAlignment.TopCenter || textAlign == ContentAlignment.MiddleCenter || textAlign == ContentAlignment.BottomCenter)
            {
                flags |= TextFormatFlags.HorizontalCenter;
            }
            else if (textAlign == ContentAlignment.TopRight || textAlign == ContentAlignment.MiddleRight || textAlign == ContentAlignment.BottomRight)
            {
                flags |= TextFormatFlags.Right;
            }
            int y = area.Top;
            foreach (string line in (text ?? "").Split('\n'))
            {
                Size size = TextRenderer.MeasureText(line, font);
                TextRenderer.DrawText(g, line.TrimEnd('\r'), font, new Rectangle(area.Left, y, area.Width, size.Height), color, flags);
                y += size.Height + lineSpacing;
            }
        }
    }

    public static class ExceptionCatch
    {
        /// <summary>
        /// Runs the action and logs what it throws.
        /// </summary>
        public static void TryCatch(Action action)
        {
            try
            {
                action();
            }
            catch (Exception ex)
            {
                quameVik.CoreFoundation.Common.LogException(ex.ToString(), "ExceptionCatch");
            }
        }
    }

    public static class FontWang
    {
        /// <summary>
        /// The skin image of the name; no skin art is in the repo, so there is none (null).
        /// </summary>
        public static Image GetImage(string name)
        {
            return null;
        }
    }

    /// <summary>
    /// The type whose image fields skForm.GetImage reads by name.
    /// </summary>
    public class skTransparentImage
    {
    }
}
