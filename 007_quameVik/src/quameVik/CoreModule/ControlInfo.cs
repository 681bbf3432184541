using System.Drawing;
using System.Windows.Forms;

namespace quameVik.CoreModule
{
    /// <summary>
    /// One child of an skPanel and its place in a flow. The item margin and the flow direction come
    /// from the parent when it is an skFlowLayoutPanel (no margin, left to right otherwise).
    /// Point_top_left_add_mMarginItem is where the item starts (setting it moves the control);
    /// Point_top_right_add_mMarginItem and Point_bottom_right_sub_mMarginItem are where the next
    /// item starts after this one and the margin, along the flow; Point_bottom_right_mMarginItem is
    /// the far corner with the margin.
    /// </summary>
    public class ControlInfo
    {
        public ControlInfo(Control control)
        {
            Control = control;
        }

        public Control Control { get; private set; }

        private int Margin
        {
            get
            {
                skFlowLayoutPanel panel = Control.Parent as skFlowLayoutPanel;
                return panel == null ? 0 : panel.skMarginItem;
            }
        }

        private bool Vertical
        {
            get
            {
                skFlowLayoutPanel panel = Control.Parent as skFlowLayoutPanel;
                return panel != null && (panel.skFlowDirection == FlowDirection.TopDown || panel.skFlowDirection == FlowDirection.BottomUp);
            }
        }

        public int Left { get { return Control.Left; } }
        public int Top { get { return Control.Top; } }
        public int Right { get { return Control.Right; } }
        public int Bottom { get { return Control.Bottom; } }
        public int Width { get { return Control.Width; } }
        public int Height { get { return Control.Height; } }

        public Point Point_top_left_add_mMarginItem
        {
            get { return Control.Location; }
            set { Control.Location = value; }
        }

        public Point Point_top_right_add_mMarginItem
        {
            get { return Vertical ? new Point(Left, Bottom + Margin) : new Point(Right + Margin, Top); }
        }

        public Point Point_bottom_right_sub_mMarginItem
        {
            get { return Point_top_right_add_mMarginItem; }
        }

        public Point Point_bottom_right_mMarginItem
        {
            get { return new Point(Right + Margin, Bottom + Margin); }
        }

        public static explicit operator Rectangle(ControlInfo info)
        {
            return info.Control.Bounds;
        }
    }
}
