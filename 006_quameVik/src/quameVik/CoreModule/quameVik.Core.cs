using System;
using System.Collections.Generic;
using System.Collections.Concurrent;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Drawing.Text;
using System.Drawing.Design;
using System.Windows.Forms;
using System.ServiceProcess;
using Microsoft.Win32;
using System.Security.Cryptography;

namespace quameVik.CoreModule
{
#if LEFT_OUT // 007's copies of MyColor, MyControl and MyFont are built (006 keeps skPoint onward)
	public class MyColor
	{
		public static System.Drawing.Color UnderPageBackgroundColor { get; }
		public static System.Drawing.Color LabelColor { get; }
		public static System.Drawing.Color ButtonColor { get; }
		public static System.Drawing.Color Silver { get; }
		public static System.Drawing.Color DarkGreen { get; }
		public static System.Drawing.Color Gold { get; }
		public static System.Drawing.Color LightBlue { get; }
		public static System.Drawing.Color DarkBlue { get; }
		public static System.Drawing.Color ShadowColor { get; }
	}
	public static class MyControl
	{
		private static System.Windows.Forms.ToolTip ToolTip;
		public static System.Drawing.Rectangle GetFrameInParent(System.Windows.Forms.DataGridView dgv, System.Drawing.Rectangle cellBound) { return default(System.Drawing.Rectangle); }
		public static void ShowToolTip(string textTip, System.Windows.Forms.DataGridView dgv, System.Drawing.Rectangle rectOnCell, int showTime = 3) { }
		public static void ShowToolTip(string textTip, System.Windows.Forms.DataGridView dgv, System.Drawing.Rectangle rectOnCell, System.Drawing.Point pos, int showTime = 3) { }
		public static void ShowToolTip(string textTip, System.Windows.Forms.Control ctl, int showTime = 3) { }
		public static void ShowToolTip(string textTip, System.Windows.Forms.Control ctl, System.Drawing.Point pos, int showTime = 3) { }
		public static void HideToolTip(System.Windows.Forms.Control ctl) { }
		public static T AddControl<T>(this System.Windows.Forms.Control parent) where T : System.Windows.Forms.Control {
			return default(T);
		}
	}
	public class MyFont
	{
		private static string MAIN_DEFAULT_FONT_FAMILY;
		private static float MAIN_DEFAULT_FONT_SIZE;
		private static System.Drawing.Font FONT_BASIC;
		private static System.Drawing.Font FONT_TITLE;
		private static System.Drawing.Font FONT_TOOLTIP;
		private static System.Drawing.Font FONT_CELL;
		private static System.Drawing.Font FONT_CELL_TOOLTIP;
		private static System.Drawing.Font FONT_BUTTON;
		private static System.Drawing.Font FONT_BUTTON_SELECTED;
		private static System.Drawing.Font FONT_CELL_PROGRESS;
		private static System.Collections.Generic.Dictionary<string, System.Drawing.Font> dicFonts;
		public static string DefaultFontFamily { get; }
		public static float DefaultFontSize { get; }
		public static System.Drawing.Font DefaultFont { get; }
		public static System.Drawing.Font DefaultTitleFont { get; }
		public static System.Drawing.Font DefaultFontToolTip { get; }
		public static System.Drawing.Font DefaultFontButton { get; }
		public static System.Drawing.Font DefaultFontButtonSelected { get; }
		public static System.Drawing.Font DefaultFontCell { get; }
		public static System.Drawing.Font DefaultFontCellToolTip { get; }
		public static System.Drawing.Font DefaultFontCellProgress { get; }
		static MyFont()
		{
			MAIN_DEFAULT_FONT_FAMILY = string.Empty;
			// Every other font size below is offset from this base. With 9: title 20, cell, cell
			// tooltip and button 8, tooltip and progress 7, selected button 6.
			MAIN_DEFAULT_FONT_SIZE = 9f;
			FONT_BASIC = null;
			FONT_TITLE = null;
			FONT_TOOLTIP = null;
			FONT_CELL = null;
			FONT_CELL_TOOLTIP = null;
			FONT_BUTTON = null;
			FONT_BUTTON_SELECTED = null;
			FONT_CELL_PROGRESS = null;
			dicFonts = new System.Collections.Generic.Dictionary<string, System.Drawing.Font>();
			// If any font creation throws, the exception is only logged. That font and every later
			// one stay null, so callers of the Default* properties can get null.
			try
			{
				FONT_BASIC = CreateFont(MAIN_DEFAULT_FONT_FAMILY, MAIN_DEFAULT_FONT_SIZE, false, false);
				FONT_TITLE = CreateFont(MAIN_DEFAULT_FONT_FAMILY, 20f, false, false);
				FONT_CELL = CreateFont(MAIN_DEFAULT_FONT_FAMILY, MAIN_DEFAULT_FONT_SIZE - 1f, false, false);
				FONT_CELL_TOOLTIP = CreateFont(MAIN_DEFAULT_FONT_FAMILY, MAIN_DEFAULT_FONT_SIZE - 1f, false, false);
				FONT_TOOLTIP = CreateFont(MAIN_DEFAULT_FONT_FAMILY, MAIN_DEFAULT_FONT_SIZE - 2f, false, false);
				FONT_BUTTON = CreateFont(MAIN_DEFAULT_FONT_FAMILY, MAIN_DEFAULT_FONT_SIZE - 1f, false, false);
				// The selected button font is three points smaller than the base, while the normal
				// button font is one point smaller.
				FONT_BUTTON_SELECTED = CreateFont(MAIN_DEFAULT_FONT_FAMILY, MAIN_DEFAULT_FONT_SIZE - 3f, false, false);
				FONT_CELL_PROGRESS = CreateFont(MAIN_DEFAULT_FONT_FAMILY, MAIN_DEFAULT_FONT_SIZE - 2f, false, false);
			}
			catch (Exception ex)
			{
				// Logging here keeps the static constructor from throwing. A throw would turn
				// every later use of MyFont into a TypeInitializationException.
				quameVik.CoreFoundation.Common.LogException(ex.ToString(), string.Empty);
			}
		}
		public static System.Drawing.Font CreateFont(System.Drawing.Font textFont, bool isUnderline = false, bool isBold = false) { return default(System.Drawing.Font); }
		public static System.Drawing.Font CreateFont(float fontSize, bool isBold = false, bool isUnderline = false) { return default(System.Drawing.Font); }
		public static System.Drawing.Font CreateFont(string fontName, float fontSize, bool isBold = false, bool isUnderline = false) { return default(System.Drawing.Font); }
		public static System.Drawing.Font CreateFont(System.Drawing.FontFamily fontFamily, float fontSize, bool isBold = false, bool isUnderline = false) { return default(System.Drawing.Font); }
	}
#endif
	/// <summary>
	/// Marked serializable so recorded points can be stored along with a key item.
	/// </summary>
	[Serializable()]
	public partial class skPoint
	{
		public System.Drawing.Point Location;
		/// <summary>
		/// Holds the time of the point as a tick count, so it can be stored as a plain number.
		/// </summary>
		public long Ticks;
		public skPoint() { }
		public skPoint(System.Drawing.Point pos) { }
		public skPoint(System.Drawing.Point pos, System.DateTime time) { }
	}
	/// <summary>
	/// Serializable because key items are stored as part of a saved key layout.
	/// </summary>
	[Serializable()]
	public partial class skKeyItem
	{
		public skKeyType Type;
		public System.Drawing.Rectangle Frame;
		public System.Drawing.Rectangle FrameClose;
		public System.Drawing.Rectangle FrameDash;
		public System.Drawing.Rectangle FrameApply;
		public System.Collections.Generic.List<string> ListText;
		public System.Collections.Generic.List<skPoint> ListPoint;
		/// <summary>
		/// This path and touchId are internal, so only this assembly reads or sets them.
		/// </summary>
		internal System.Drawing.Drawing2D.GraphicsPath path;
		internal string touchId;
		public System.Drawing.Point Point;
		public System.Drawing.Point GetLocationMouseDown() { return default(System.Drawing.Point); }
		public System.Drawing.Point GetLocationMouseUp() { return default(System.Drawing.Point); }
		public void InitFrame(System.Drawing.Point posCenter, System.Drawing.Size sizeFrame, System.Drawing.Size sizeClose, System.Drawing.Size sizeText, int diffDash = 0) { }
		public void UpdateFrame(System.Drawing.Rectangle rect, System.Drawing.Rectangle rectApply, System.Drawing.Size sizeClose, int diffDash) { }
		public string GetText() { return default(string); }
		public void Dispose() { }
	}
	/// <summary>
	/// Derives from EventArgs so a layout can be passed directly as the payload of
	/// MyMapping.AddMap.
	/// </summary>
	public class skKeyInfo : EventArgs
	{
		/// <summary>
		/// Holds the screen size the key frames were laid out against.
		/// </summary>
		public System.Drawing.Size ScreenSizeOnComputer;
		public System.Collections.Generic.List<skKeyItem> ListKeys;
		public System.DateTime ModifyDate;
		public string Name;
		internal string filePath;
		public void Clone(skKeyInfo info) { }
	}
	/// <summary>
	/// Static registry of named key layouts. It is keyed by name in dicMap and tracks the current
	/// layout, the layout file folder and the default layout name.
	/// </summary>
	public class MyMapping
	{
		private static System.Collections.Generic.Dictionary<string, skKeyInfo> dicMap;
		private static string ConfigPath;
		private static bool isInited;
		private static skKeyInfo curMap;
		private static string defaultMapName;
		public static event System.EventHandler<skKeyInfo> AddMap;
		public static skKeyInfo CurrentMap { get; set; }
		public static bool OpenMapping { get; set; }
		public static System.Collections.Generic.List<skKeyInfo> ListMap { get; }
		public static System.Collections.Generic.List<string> CurrentListMapKey { get; }
		/// <summary>
		/// All fields are set here before any static member runs, so dicMap is never null when the
		/// mapping methods use it.
		/// </summary>
		static MyMapping()
		{
			dicMap = new System.Collections.Generic.Dictionary<string, skKeyInfo>();
			ConfigPath = string.Empty;
			isInited = false;
			defaultMapName = string.Empty;
			// This overwrites the value assigned above, so layout files are always located under
			// the shared document folder.
			ConfigPath = System.IO.Path.Combine(quameVik.CoreFoundation.Folder.DocumentFolder, string.Empty);
		}
		public static void Init(string defaultName) { }
		private static void init() { }
		public static string GetMapName() { return default(string); }
		public static skKeyInfo NewMap() { return default(skKeyInfo); }
		private static void on_AddMap(object sender, skKeyInfo e) { }
		/// <summary>
		/// Two entry points exist: this one takes a keyboard key, the other a key code string. With
		/// no layout given, this one takes info as null.
		/// </summary>
		public static bool Run(BluetoothDevice dev, System.Windows.Forms.Keys keyData, skKeyInfo info = null) { return default(bool); }
		public static bool Run(BluetoothDevice dev, string keyCode, skKeyInfo info) { return default(bool); }
		public static skKeyInfo Load(string mapPath, skKeyInfo infoDefault = null) { return default(skKeyInfo); }
		public static void Reload() { }
		public static void SaveCurrentMap(skKeyInfo info) { }
		public static bool Save(skKeyInfo info) { return default(bool); }
		public static void SaveConfig(string mapPath) { }
		public static bool Delete(string mapPath) { return default(bool); }
	}
#if LEFT_OUT // 007's copies of MyResource, skBatteryBar, skRadioButton and skCheckBox are built
	/// <summary>
	/// Process-wide cache of images, raw bytes, icons and paths loaded from the embedded resources
	/// or from files.
	/// </summary>
	public static class MyResource
	{
		/// <summary>
		/// Each cache has its own lock, so image, byte and icon lookups from different threads do
		/// not wait on one another.
		/// </summary>
		private static object lockImage;
		private static object lockByte;
		private static object lockIcon;
		private static System.Collections.Generic.Dictionary<string, System.Drawing.Image> dicImage;
		private static System.Collections.Generic.Dictionary<string, byte[]> dicByte;
		private static System.Collections.Generic.Dictionary<string, System.Drawing.Icon> dicIcon;
		private static System.Collections.Generic.Dictionary<string, string> dicPath;
		private static System.Resources.ResourceManager resourceManager;
		public static System.Drawing.Image SortAscending { get; }
		public static System.Drawing.Image SortDescending { get; }
		static MyResource()
		{
			lockImage = new object();
			lockByte = new object();
			lockIcon = new object();
			dicImage = new System.Collections.Generic.Dictionary<string, System.Drawing.Image>();
			dicByte = new System.Collections.Generic.Dictionary<string, byte[]>();
			dicIcon = new System.Collections.Generic.Dictionary<string, System.Drawing.Icon>();
			dicPath = new System.Collections.Generic.Dictionary<string, string>();
			// Resources are read from the resource set generated for BTPhone.Properties.Resources.
			resourceManager = new System.Resources.ResourceManager(typeof(BTPhone.Properties.Resources));
		}
		public static string GetImagePath(string resName, string resDir = "") { return default(string); }
		public static System.Drawing.Image GetImage(string resName, System.Drawing.RotateFlipType rotateFlipType = System.Drawing.RotateFlipType.RotateNoneFlipNone) { return default(System.Drawing.Image); }
		public static System.Drawing.Image GetImage(string resName, string dirResource) { return default(System.Drawing.Image); }
		private static System.Drawing.Image get_img(string key, System.Drawing.Image img, System.Drawing.RotateFlipType rotateFlipType = System.Drawing.RotateFlipType.RotateNoneFlipNone) { return default(System.Drawing.Image); }
		/// <summary>
		/// Takes index and totalCount to select one piece of a strip image. isHorizontal chooses
		/// whether the strip runs across or down.
		/// </summary>
		public static System.Drawing.Image GetImageByIndex(string resName, int index, int totalCount, bool isHorizontal = true) { return default(System.Drawing.Image); }
		public static byte[] GetData(string filePath) { return default(byte[]); }
		public static System.Drawing.Icon GetIcon(string iconPath) { return default(System.Drawing.Icon); }
	}
	/// <summary>
	/// A progress bar shown as a battery gauge. It can draw a charging icon, whose size and state
	/// come from the skIconCharging* properties.
	/// </summary>
	public class skBatteryBar : skProgressBar
	{
		protected bool mShowIconCharging;
		protected System.Drawing.Image mIconCharging;
		protected skImageState mIconChargingState;
		protected System.Drawing.Size mIconChargingSize;
		protected System.Drawing.Rectangle mIconChargingRect;
		public bool skShowIconCharging { get; set; }
		public System.Drawing.Image skIconCharging { get; set; }
		public skImageState skIconChargingState { get; set; }
		public System.Drawing.Size skIconChargingSize { get; set; }
		public skBatteryBar() { }
		private void RefreshIconCharging() { }
		/// <summary>
		/// Overridden so that a change of level can also update the charging icon area.
		/// </summary>
		public override double skValue { get; set; }
		protected override void DrawBackground(System.Drawing.Graphics g, System.Drawing.Rectangle rect) { }
		protected override void OnPaint(System.Windows.Forms.PaintEventArgs e) { }
	}
	public class skRadioButton : skButton
	{
	}
	public class skCheckBox : skButton
	{
	}
#endif
}
