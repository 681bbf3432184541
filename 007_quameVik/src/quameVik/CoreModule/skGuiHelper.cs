/*
 * Holds process-wide GDI+ drawing state in one static class and builds all of it in the static
 * constructor before any member is first used. The state is a set of dictionaries keyed by image,
 * font, color and string, separate lock objects for the image, brush and pen dictionaries, a scale
 * factor, a list of strings, and a one-pixel bitmap with a Graphics bound to it. Because every
 * field is static, all callers in the process share the same cached objects and the same Graphics.
 */
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Windows.Forms;
namespace quameVik.CoreModule
{
    public static class skGuiHelper
    {
        /// <summary>
        /// Monitor object for the image dictionary below. A plain Dictionary is not safe for
        /// concurrent writes, so threads that touch the dictionary are expected to lock on this
        /// object.
        /// </summary>
        static object _disabledImageLock;
        /// <summary>
        /// Maps a source image to a second image. Image does not override Equals, so the key is
        /// matched by reference: two separately loaded copies of the same picture become two
        /// entries.
        /// </summary>
        static Dictionary<Image, Image> _disabledImageCache;
        /// <summary>
        /// Maps a font to a size. Font overrides Equals and GetHashCode, so two distinct Font
        /// instances with the same family, size, style and unit share one entry.
        /// </summary>
        static Dictionary<Font, Size> _fontSizeCache;
        /// <summary>
        /// Monitor object that guards the brush dictionary only. The pen dictionary has its own
        /// lock, so brush and pen work never block each other.
        /// </summary>
        static object _brushLock;
        /// <summary>
        /// Monitor object that guards the pen dictionary only.
        /// </summary>
        static object _penLock;
        /// <summary>
        /// Brushes keyed by Color. Color equality also compares name and known-color state, so
        /// Color.Red and Color.FromArgb(255, 0, 0) land in separate entries even though they draw
        /// the same pixels. Entries are disposable GDI+ objects shared by every holder, so
        /// disposing one returned from here would affect all other users.
        /// </summary>
        static Dictionary<Color, SolidBrush> _brushCache;
        /// <summary>
        /// Pens keyed by a string rather than a Color, so the key can carry more than one setting
        /// at once. Like the brushes, stored pens are shared disposable objects.
        /// </summary>
        static Dictionary<string, Pen> _penCache;
        /// <summary>
        /// One-pixel backing bitmap. It exists so that a Graphics can be obtained without any
        /// window or control handle.
        /// </summary>
        static Image _defaultImage;
        /// <summary>
        /// Graphics drawn onto the one-pixel bitmap and shared by the whole process. Graphics is
        /// not thread-safe, so concurrent use from several threads needs outside coordination.
        /// </summary>
        static Graphics _defaultGraphics;
        /// <summary>
        /// Scale factor behind DPIScale. The attribute hides it from debugger variable windows, so
        /// inspect the property instead.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        static float _dpiScale;
        /// <summary>
        /// List of strings held for the life of the process. It starts empty.
        /// </summary>
        static List<string> _punctuations;
        public static float DPIScale
        {
            get
            {
                return default(float);
            }
            private set
            {
            }
        }
        public static Font GetZoomFont(Font fntText, bool drawUnderLine = true)
        {
            return default(Font);
        }
        public static Graphics DefaultGraphic
        {
            get
            {
                return default(Graphics);
            }
        }
        /// <summary>
        /// The CLR runs this exactly once, thread-safely, before the first access to any static
        /// member. If any line here throws, every later use of the class throws
        /// TypeInitializationException, so nothing in this constructor should be able to fail.
        /// </summary>
        static skGuiHelper()
        {
            // The locks are created before the dictionaries, but all of them exist before any
            // other member can run, so nothing ever sees a null lock.
            _disabledImageLock = new object();
            _disabledImageCache = new Dictionary<Image, Image>();
            _fontSizeCache = new Dictionary<Font, Size>();
            _brushLock = new object();
            _penLock = new object();
            _brushCache = new Dictionary<Color, SolidBrush>();
            _penCache = new Dictionary<string, Pen>();
            // Starts at 1, the neutral factor, so any value multiplied by it is unchanged until it
            // is set to something else. For example, 10 pixels times 1 stays 10.
            _dpiScale = 1f;
            // Starts empty, so lookups against it find nothing until entries are added.
            _punctuations = new List<string>();
            // new Bitmap(1, 1) uses the 32bpp ARGB pixel format. That matters because
            // Graphics.FromImage throws for indexed pixel formats, while this format is accepted.
            _defaultImage = new Bitmap(1, 1);
            // Must follow the bitmap line, because FromImage needs an existing image. The
            // resulting Graphics stays bound to that one-pixel surface for the life of the
            // process.
            _defaultGraphics = Graphics.FromImage(_defaultImage);
        }
        public static Image CreateDisabledImage(Image srcImage)
        {
            return default(Image);
        }
        public static Size GetImageSize(Image img, skImageState imageState, skImageLayout layout = skImageLayout.Horizontal)
        {
            return default(Size);
        }
        public static Image GetImageByIndex(Image srcImage, int index, int totalCount, skImageLayout layout = skImageLayout.Horizontal)
        {
            return default(Image);
        }
        public static Image GetDisabledImage(Image srcImage)
        {
            return default(Image);
        }
        public static SolidBrush GetBrush(Color color, bool createNewBrush = true)
        {
            return default(SolidBrush);
        }
        public static Pen GetPen(Color color, int lineWidth = 1, bool createNewPen = true)
        {
            return default(Pen);
        }
        public static float FormatToPI(int angle)
        {
            return default(float);
        }
        public static GraphicsPath CreatePathFromPoints(Point[] arrPoint)
        {
            return default(GraphicsPath);
        }
        public static GraphicsPath CreateRoundPath(Rectangle rect, skBorderRadius radius, skTrianglePosition trianglePosition = skTrianglePosition.None, int triangleWidth = 10, int triangleHeight = 15, int trianglePlaceCorner = 30, int penWidth = 1)
        {
            return default(GraphicsPath);
        }
        public static GraphicsPath CreateRoundPath(Rectangle rect, skBorderRadius radius, int fromBottomRightDiff, skTrianglePosition trianglePosition = skTrianglePosition.None, int triangleWidth = 10, int triangleHeight = 15, int trianglePlaceCorner = 30, int penWidth = 1)
        {
            return default(GraphicsPath);
        }
        public static GraphicsPath CreateRoundPath(Rectangle rect, skBorderRadius radius, skTrianglePosition trianglePosition, int triangleWidth, int triangleHeight, int trianglePlaceCorner, int penWidth, int fromBottomRightDiff)
        {
            return default(GraphicsPath);
        }
        public static GraphicsPath CreateCornerPath(Rectangle rect, skBorderRadius radius, skBorderType borderType)
        {
            return default(GraphicsPath);
        }
        public static void DrawUnderLine(Graphics g, Font font, Point point1, Point point2, Color color, int penWidth = 1)
        {
        }
        public static void DrawLine(Graphics g, Point point1, Point point2, Color color)
        {
        }
        public static void DrawLine(Graphics g, Point point1, Point point2, Color color, int lineWidth)
        {
        }
        public static void DrawLine(Graphics g, Point point1, Point point2, Color color, int lineWidth, float[] arrDashLine = null)
        {
        }
        public static void DrawLine(Graphics g, Point[] arrPoint, Color color)
        {
        }
        public static void DrawLine(Graphics g, Point[] arrPoint, Color color, int lineWidth)
        {
        }
        public static void DrawLine(Graphics g, Point[] arrPoint, Color color, int lineWidth, float[] arrDashLine = null)
        {
        }
        public static void DrawDashPath(Graphics g, GraphicsPath path, Color color, int lineWidth = 1, float[] arrDashLine = null)
        {
        }
        public static void DrawPath(Graphics g, GraphicsPath path, Color color, int penWidth = 1, float[] arrDashLine = null, DashStyle dashStyle = DashStyle.Dash)
        {
        }
        public static void FillPath(Graphics g, GraphicsPath path, Color color)
        {
        }
        public static Rectangle CalcTextRect(Rectangle rect, Size imgSize, skImageAlignment align, Padding padding, Size textSize, int iconPlaceText, bool upToDown = true, bool iconBeforeText = true)
        {
            return default(Rectangle);
        }
        public static Point CalcImageOrigin(Rectangle rect, Size imgSize, skImageAlignment align, Padding padding, Size textSize, int iconPlaceText, bool upToDownWhenCenter = true, bool iconBeforeText = true)
        {
            return default(Point);
        }
        public static void FillRoundRect(Graphics g, Rectangle rect, skBorderType borderType, skBorderRadius rectRadius, int penWidth, Color colorStroke, Color colorFill, float[] arrDashLine = null, DashStyle dashStyle = DashStyle.Dash, skTrianglePosition trianglePosition = skTrianglePosition.None, int triangleWidth = 12, int triangleHeight = 5, int trianglePlaceCorner = 15)
        {
        }
        public static void FillRect(Graphics g, Rectangle rect, Color color, bool createNewBrush = true)
        {
        }
        public static void DrawRect(Graphics g, Rectangle rect, Color strokeColor, int lineWidth = 1, float[] arrDashLine = null, DashStyle dashStyle = DashStyle.Dash)
        {
        }
        public static void DrawLine(Graphics g, Point pos1, Point pos2, Color color, float lineWidth = 1f)
        {
        }
        public static void DrawPie(Graphics g, Rectangle rect, float startAngle, float sweepAngle, Color strokeColor, Color fillColor, int lineWidth = 1)
        {
        }
        public static void DrawCircle(Graphics g, Rectangle rect, Color strokeColor, Color fillColor, int lineWidth = 1, float[] arrDashLine = null, DashStyle dashStyle = DashStyle.Dash)
        {
        }
        public static void DrawLinearGradient(Graphics g, GraphicsPath path, Color startColor, Color endColor, Point startPoint, Point endPoint)
        {
        }
        public static void DrawImage(Graphics g, Image srcImage, int posX, int posY)
        {
        }
        public static void DrawImage(Graphics g, Image srcImage, Rectangle dstRect)
        {
        }
        public static void DrawImage(Graphics g, Image srcImage, Rectangle dstRect, Rectangle srcRect)
        {
        }
        public static void TileImage(Graphics g, Image srcImage, Rectangle rectDraw)
        {
        }
        public static Rectangle GetBackgroundImageRect(Rectangle rect, Image srcImage, skImageAlignment imageAlign, bool isStretchImage = false)
        {
            return default(Rectangle);
        }
        public static void DrawBackgroudImage(Graphics g, Rectangle rect, Image srcImage, skImageAlignment imageAlign, bool isStretchImage = false)
        {
        }
        public static void DrawImage(Graphics g, Rectangle rect, skSplit split, Image srcImage, bool enable = true, skMouseState currentState = skMouseState.MouseLeave, skImageState totalState = skImageState.OneState, skImageLayout imgLayout = skImageLayout.Horizontal, bool isStretchImage = false)
        {
        }
        public static TextFormatFlags CreateTextFormatFlags(ContentAlignment align, bool blnEndEllipsis, bool blnNoPrefix, bool blnSingleLine)
        {
            return default(TextFormatFlags);
        }
        public static StringFormat CreateStringFormat(ContentAlignment align, bool noWrap)
        {
            return default(StringFormat);
        }
        public static void DrawText(Graphics g, string text, Color colorText, Font fontTextSource, Rectangle rectText, ContentAlignment alignText = ContentAlignment.MiddleCenter, skLineBreakMode mode = skLineBreakMode.WordWrap, bool isEndEllipsis = false, bool isSingleLine = false, bool isNoPrefix = false)
        {
        }
        public static Rectangle DrawString(Graphics g, string strText, Color textColor, Font textFont, Rectangle textRect, ContentAlignment textAlign)
        {
            return default(Rectangle);
        }
        public static Rectangle DrawString(Graphics g, string strText, Color textColor, Font textFont, Rectangle textRect, ContentAlignment textAlign, Padding padding)
        {
            return default(Rectangle);
        }
        public static Rectangle DrawString(Graphics g, string strText, Color textColor, Font textFont, Rectangle textRect, ContentAlignment textAlign, Padding textPadding, Color textBackColor, bool noWarp = false, int radius = 0, bool drawUnderLine = false)
        {
            return default(Rectangle);
        }
        static Dictionary<int, string> GetSpecialItemPositions(string text, Dictionary<string, skItemInfo> dictSpecial)
        {
            return default(Dictionary<int, string>);
        }
        static List<int> GetSortedPositions(Dictionary<int, string> dictPositions)
        {
            return default(List<int>);
        }
        static Size GetFontCharSize(Graphics g, Font font)
        {
            return default(Size);
        }
        static Size MeasureCharSize(Graphics g, Font font, string text)
        {
            return default(Size);
        }
        public static bool IsCJK(char chr)
        {
            return true;
        }
        public static bool CheckIsLineSplitChar(char currentChar)
        {
            return true;
        }
        public static bool CheckIsPunctution(string currentChar)
        {
            return true;
        }
        public static List<object> DrawLabel(Graphics g, string strContent, Rectangle rectContent, Color colorContent, Font fontContent, ContentAlignment alignContent, Padding paddingContent, int lineDiff = 5, bool byWordWrapping = true, Dictionary<string, skItemInfo> dictSpecial = null, int showLineCount = -1)
        {
            return default(List<object>);
        }
        public static Size MeasureString(Graphics g, string strText, Font textFont)
        {
            return default(Size);
        }
        public static Size MeasureString(Graphics g, string strText, Font textFont, int maxWidth, int lineDiff = 5, ContentAlignment textAlign = ContentAlignment.MiddleLeft)
        {
            return default(Size);
        }
        public static Size MeasureStringByAutoHeight(Graphics g, string strText, Font textFont, int maxWidth, ContentAlignment textAlign = ContentAlignment.MiddleLeft)
        {
            return default(Size);
        }
        public static Size MeasureString(Graphics g, string strText, Font textFont, int maxWidth, out int charFited, out int lineFilled, int lineDiff = 5, ContentAlignment textAlign = ContentAlignment.MiddleLeft)
        {
            lineFilled = default(int);
            charFited = default(int);
            return default(Size);
        }
        public static Size MeasureStringAsSingleLine(Graphics g, string strText, Font textFont, int maxWidth, ContentAlignment textAlign = ContentAlignment.MiddleLeft)
        {
            return default(Size);
        }
        public static Size MeasureStringAsSingleLine(Graphics g, string strText, Font textFont, int maxWidth, ContentAlignment textAlign, out int charFited, out int lineFilled, StringFormat format = null)
        {
            charFited = default(int);
            lineFilled = default(int);
            return default(Size);
        }
        public static Size MeasureString(Graphics g, string strText, Font textFont, Rectangle textRect, ContentAlignment textAlign = ContentAlignment.MiddleCenter)
        {
            return default(Size);
        }
        public static Size MeasureText(string strText, Font textFont)
        {
            return default(Size);
        }
        public static Rectangle GetImageDrawRect(Rectangle rect, Image img, PictureBoxSizeMode mode = PictureBoxSizeMode.Zoom)
        {
            return default(Rectangle);
        }
        public static GraphicsPath CreateRectPath(Rectangle rect, skImageAlignment align, Padding padding, skBorderRadius radius)
        {
            return default(GraphicsPath);
        }
    }
}
