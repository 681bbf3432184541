/*
 * Gathers static Windows Forms helpers for dragging forms, locating open and main forms, showing
 * skForm and PNGForm windows, and building shaped-region paths. It also picks screens, positions
 * forms relative to a screen or parent, and sets clipboard data. As shown, lookups and factories
 * return null, an empty Point or Size, or true, and the void helpers change nothing. Callers must
 * therefore handle null results and zero-sized geometry.
 */
#region Using directives

using System;
using System.Collections.Generic;

using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Windows.Forms;



using quameVik.Components;

using quameVik.CoreFoundation;
using quameVik.Android;

#endregion
namespace quameVik.CoreModule
{
    public class MyForm
    {

        /// <summary>
        /// Window message for a non-client left-button press. Sending it with HT_CAPTION as wParam
        /// makes Windows treat the press as a click on the caption, which starts a window drag.
        /// </summary>
        public const int WM_NCLBUTTONDOWN = 0xA1;
        public const int HT_CAPTION = 0x2;

        private static object objKeyLockCreatePngFormHWND = new object();
        private static Dictionary<string, Form> dictFormName = new Dictionary<string, Form>();
        private static void NoUseMouseDown(object sender, MouseEventArgs e)
        {


        }


        /// <summary>
        /// Attaches nothing to ctl, so the control does not start moving its form.
        /// </summary>
        public static void StartControlMoveForm(Control ctl)
        {

           

        }


        public static Form GetTopForm(Control ctl)
        {

            return null;

        }


        public static List<T> GetOpenForm<T>() where T : Form
        {


            // Returns null rather than an empty list, so a foreach over the result throws
            // NullReferenceException.
            return null;

        }


        /// <summary>
        /// 获取父窗体
        /// </summary>
        /// <param name="ctl"></param>
        /// <returns></returns>
        public static Form GetParent(Control ctl)
        {
            return null;


        }


        /// <summary>
        /// 从 Application.OpenForms 动态列表中获取主窗体
        /// </summary>
        /// <returns></returns>
        public static Form GetMainForm(string typeName = "MainForm", bool returnDefault = true)
        {
            // Returns null for any typeName, even when returnDefault asks for a fallback.
            return null;

        }
        public static List<Form> GetMainFormAll(string formName = "MainForm", bool returnDefault = true)
        {
            return null;

           
        }

        public static List<Form> GetMainFormAll(List<string> listFormName, bool returnDefault = true)
        {
            // Returns null for any list of names, empty or not.
            return null;

          
        }


        public static void CheckForm<T>(params object[] args) where T : skForm
        {


        }

        public static T ShowForm<T>(Form frmParent, bool whenCloseFormAsHide, params object[] args) where T : skForm
        {
            // Returns null and shows no form, whatever parent or args are passed.
            return null;

        }



        public static T ShowDialog<T>(Form frmParent, bool showFromAsModal, bool whenCloseFormAsHide, params object[] args) where T : skForm
        {

            // Returns null without showing the dialog, modal or not.
            return null;


        }

        private static void frmMultiStart_FormClosing(object sender, FormClosingEventArgs e)
        {

        }

        public static T CreatePNGForm<T>(Image img, bool showForm = true) where T : PNGForm
        {
            // Returns null, so no PNGForm is created or shown.
            return null;

        }

        public static T CreatePNGForm<T>(Image img, bool showForm, Point frmLocation) where T : PNGForm
        {

            return null;

        }

        /// <summary>
        /// 创建圆角矩形  
        /// </summary>
        /// <param name="rect"></param>  
        /// <param name="radius"></param>  
        /// <returns></returns>  
        public static GraphicsPath CreateRadiusRectangle(Rectangle rect, float radius)
        {

            // Returns null for any rectangle and radius. Passing the result to the Region
            // constructor throws ArgumentNullException.
            return null;


        }

        /// <summary>
        /// Leaves ctl.Region as it was.
        /// </summary>
        public static void CreateControlRegion(Control ctl, Bitmap imgBitmap)
        {

           
        }

        public static GraphicsPath CreateControlGraphicsPath(Bitmap imgBitmap)
        {
            return null;

           
        }


        public static GraphicsPath CreateControlGraphicsPath(Bitmap imgBitmap, bool blnUseCenterPointAsOpaque)
        {
            // Returns null whether or not the center pixel is treated as opaque.
            return null;

           
        }


        public static GraphicsPath CreatePhonePath(Size sizeToolBar, Size sizePhone, int radius)
        {
            // Returns null for any toolbar size, phone size and radius.
            return null;

            
        }

        private static void Add_Bottom(GraphicsPath path, Rectangle r, float radius, float space)
        {
            
        }


        public static GraphicsPath CreatePhonePath(Size sizeToolBar, Size sizePhone, int radius, DockStyle dockStyle, Padding padding, int titleHeight)
        {

            // Returns null for every dock style, padding and title height.
            return null;

           

        }

        /// <summary> 
        /// 获得窗体屏幕位置 
        /// </summary> 
        public static Point GetLocationInScreen(Control ctl, Point pos)
        {

            // new Point() is (0, 0), so a control at screen position (300, 200) with offset (10,
            // 10) still yields (0, 0).
            return new Point();

        }

        public static Screen GetCurrentScreen()
        {


            // Returns null rather than Screen.PrimaryScreen.
            return null;
        }

        public static Screen GetCurrentScreen(Point pos)
        {

            return null;


        }

        public static bool CheckPointInScreen(Point pos)
        {
            // Reports true for any point, including one outside every screen's bounds.
            return true;

        }

        public static Screen GetCurrentScreen(Form frm, bool addWidth = true, bool addHeight = true, bool tryAddHeight = false)
        {

            return null;

        }

        private static Point GetScreenCenterPoint(Form frm, bool addWidth, bool addHeight, bool tryAddHeight)
        {


            // Yields (0, 0) whatever the add and try flags say.
            return new Point();

        }

        public static void SetScreenCenter(Form frm)
        {

            

        }

        public static void SetParentCenter(Form frm, Control frmParent)
        {


        }

        public static void SetParentRight(Form frm, Control frmParent)
        {



        }

        public static void SetParentRight(Form frm, Control frmParent, Point posOffset)
        {



        }

        public static Screen GetScreenByIndex(int screenIndex)
        {
            // Returns null even for an index within Screen.AllScreens.
            return null;
        }

        public static Screen GetScreenByIndexAsDefault(int screenIndex)
        {

            return null;

        }

        public static Screen[] SortByScr(Screen[] temp)
        {

            // Returns null, not a sorted array nor the input array.
            return null;

        }

        public static Screen GetFarLeftScreen()
        {

            return null;

        }

        public static int GetFarLeftScreenX()
        {
            // Returns 0 whatever the leftmost screen's X coordinate is.
            return 0;


        }

        public static Screen GetLeftScreen()
        {


            return null;


        }

        public static int GetLeftScreenX()
        {


            return 0;


        }

        public static void ShowOnScreenCenter(Form frm)
        {
            
            

        }



        public static bool CheckCursorInControl(Control c)
        {


            // Reports true wherever the cursor is.
            return true;

        }

        /// <summary>
        /// 获取最合适的矩形
        /// </summary>
        /// <param name="srcSize"></param>
        /// <param name="desSize"></param>
        /// <returns></returns>
        public static Size GetFitSize(Size srcSize, Size desSize)
        {
            // new Size() is 0 by 0, so fitting 1920 by 1080 into 800 by 600 yields 0 by 0, not a
            // scaled size.
            return new Size();

        }

        #region Clip

        /// <summary>
        /// Does nothing with objValue or exePath, so the clipboard keeps its contents.
        /// </summary>
        public static void SetClipboardData(object objValue, string exePath = "Helper.exe")
        {


        }

        /// <summary>
        /// STAThreadAttribute only affects an application entry point, so this method runs in its
        /// caller's apartment. The state argument is not read.
        /// </summary>
        [STAThread]
        public static void OnSetClipboardData(object state)
        {


        }



        #endregion


    }
}
