using System.Drawing;
using System.Windows.Forms;

namespace quameVik.CoreModule
{
    /// <summary>
    /// The skin's table (a DataGridView) and its rows and cells, as far as the tree list
    /// (pdTreeView, pdTreeNode) and the table event payload (skTableViewArgs) use them.
    /// </summary>
    public class skTableView : DataGridView
    {
        public virtual Color skBackgroundColor
        {
            get { return BackgroundColor; }
            set { BackgroundColor = value; }
        }
    }

    public class skTableRow : DataGridViewRow
    {
        public Color ForeColor
        {
            get { return DefaultCellStyle.ForeColor; }
            set { DefaultCellStyle.ForeColor = value; }
        }
    }

    public class skTableCell : DataGridViewTextBoxCell
    {
    }

    /// <summary>
    /// Windowless cells drawn inside a table cell.
    /// </summary>
    public class skCellButton : skCell
    {
    }

    public class skCellPictureBox : skCell
    {
    }

    public class skCellBorder : skCell
    {
    }

    public class skCellProgressBar : skCell
    {
        public virtual double skValue { get; set; }
    }

    /// <summary>
    /// A status button of a tree node.
    /// </summary>
    public class pdTreeButton : skCell
    {
    }

    /// <summary>
    /// A progress bar control; skValue is the position between 0 and 100.
    /// </summary>
    public class skProgressBar : skControl
    {
        protected double mValue;
        protected skProgressBarType type = skProgressBarType.drawColor;

        public virtual double skValue
        {
            get { return mValue; }
            set { mValue = value; Invalidate(); }
        }

        protected override void DrawBackground(Graphics g, Rectangle rect)
        {
            base.DrawBackground(g, rect);
            int width = (int)(rect.Width * System.Math.Max(0, System.Math.Min(100, mValue)) / 100);
            using (Brush brush = new SolidBrush(ForeColor))
            {
                g.FillRectangle(brush, rect.X, rect.Y, width, rect.Height);
            }
        }
    }

    /// <summary>
    /// A form shown through a PNG backdrop (see MyForm.CreatePNGForm).
    /// </summary>
    public class PNGForm : skTransparentForm
    {
    }
}
