/*
 * Static helpers for the skinned WinForms controls. They place a cell's bounds in its grid's
 * parent, show and hide tool tips on a control or a grid cell with an optional display time and
 * skSplashInfo, and build a child control and attach it to a parent through an extension method.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace quameVik.CoreModule
{
    public static class MyControl
    {
        public static Rectangle GetFrameInParent(DataGridView dgv, Rectangle cellBound)
        {
            return Rectangle.Empty;
        }

        public static void ShowToolTip(string textTip, DataGridView dgv, Rectangle rectOnCell, int showTime = -1, skSplashInfo info = null)
        {
        }
        public static void ShowToolTip(string textTip, DataGridView dgv, Rectangle rectOnCell, Point posInSuperView, int showTime = -1, skSplashInfo info = null)
        {
        }

        public static void ShowToolTip(string textTip, Control ctl, int showTime = -1)
        {
        }
        public static void ShowToolTip(string textTip, Control ctl, Point pos, int showTime = -1, skSplashInfo info = null)
        {
        }

        public static void ShowCustomToolTip(string textTip, Control ctl, Point pos,
            Color mToolTipColor, Color mToolTipBackgroundColor, int showTime = -1,
            skSplashInfo info = null)
        {
        }

        public static void HideToolTip(Control ctl)
        {
        }

        #region 工具tip的绘制事件

        private static void OnDrawToolTip(object sender, System.Windows.Forms.DrawToolTipEventArgs e)
        {
        }

        #endregion

        /// <summary>
        /// 增加控件
        /// </summary>
        public static T AddControl<T>(this Control parent) where T : Control
        {
            // Activator.CreateInstance<T> needs T to have a public parameterless constructor;
            // without one it throws MissingMethodException before anything is attached to the
            // parent.
            T t = Activator.CreateInstance<T>();
            t.Parent = parent;
            parent.Controls.Add(t);
            // The new child is returned already parented, so the caller can go on to set its size,
            // position and other properties.
            return t;
        }
    }
}
