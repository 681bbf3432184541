using System;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace quameVik.CoreModule
{
    /// <summary>
    /// What the key layout editor (skControlKey) reads and sets on a key: its bound key, its area
    /// (Frame), the labels of its four sides and its drawing colours.
    /// </summary>
    public partial class skKeyItem
    {
        public string Key;
        public string mKey;
        public string mKeyOri;
        public string Top;
        public string Bottom;
        public string Left;
        public string Right;
        public Color Color = Color.White;
        public Color FontColor = Color.White;
        public Color backgroundColor = Color.FromArgb(128, 0, 0, 0);
        public Color topRightBottomLeftBorderColor = Color.White;
        public Color topRightBottomLeftRectColor = Color.White;
        public Color rectLeftBorderColor = Color.White;
        public Color rectLeftShadowColor = Color.Black;
        public Color ResizeColor = Color.White;
        public Size mLButtonSize = new Size(20, 20);
        public int ResizeSize = 10;
        public int mMinWidth = 20;
        public int mMinHeight = 20;
        public Rectangle mAuxRect;
        public Rectangle AreaRectCopy;
        public bool showAlwaysBtn;
        public bool UseMapping;
        public int shadowMode;
        public int controlMode;
        public int mTopValue;
        public int mLeftValue;
        public int mRightValue;
        public int mBottomValue;
        public float[] mDashPattern;
        public DashStyle mDashStyle = DashStyle.Solid;

        public string MKeyOri
        {
            get { return mKeyOri; }
            set { mKeyOri = value; }
        }

        public skKeyType skControlType
        {
            get { return Type; }
            set { Type = value; }
        }

        public skKeyType mskControlType
        {
            get { return Type; }
            set { Type = value; }
        }

        public int X { get { return Frame.X; } set { Frame.X = value; } }
        public int Y { get { return Frame.Y; } set { Frame.Y = value; } }
        public int Width { get { return Frame.Width; } }
        public int Height { get { return Frame.Height; } }
        public int MinWidth { get { return mMinWidth; } set { mMinWidth = value; } }
        public int MinHeight { get { return mMinHeight; } set { mMinHeight = value; } }

        /// <summary>
        /// The key's area on the control; the editor hit-tests and draws it.
        /// </summary>
        public Rectangle AreaRect
        {
            get { return Frame; }
            set { Frame = value; }
        }

        public Rectangle ActualRect { get { return Frame; } set { Frame = value; } }
        public Rectangle KeyRect { get { return Frame; } set { Frame = value; } }

        public void SetAreaRect(Rectangle rect)
        {
            AreaRectCopy = Frame;
            Frame = rect;
        }

        public float[] GetSpliterArray()
        {
            return mDashPattern;
        }

        public DashStyle GetDrawStyle()
        {
            return mDashStyle;
        }
    }
}
