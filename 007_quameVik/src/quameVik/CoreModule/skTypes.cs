using System;
using System.Collections.Generic;
using System.Drawing;

namespace quameVik.CoreModule
{
    /// <summary>
    /// Which frame of a state image is drawn; the value is the frame index in the strip.
    /// </summary>
    public enum skImageState
    {
        Normal,
        Leave,
        OneState,
        ImageAndText
    }

    public enum skImageAlignment
    {
        None,
        mNone,
        Default,
        TopLeft,
        Top,
        TopRight,
        Left,
        Center,
        Right,
        BottomLeft,
        Bottom,
        BottomRight,
        LeftFill,
        RightFill,
        TopFill,
        BottomFill
    }

    public enum skMouseState
    {
        None,
        Normal,
        Hover,
        Down,
        Leave,
        MouseLeave
    }

    /// <summary>
    /// The sizing edge of a borderless form. The value is added to SC_SIZE (0xF000) to make the
    /// WM_SYSCOMMAND that starts a system resize from that edge (the WMSZ_* codes).
    /// </summary>
    public enum skMouseAction
    {
        NotResize = 0,
        Left = 1,
        Right = 2,
        Top = 3,
        TopLeft = 4,
        TopRight = 5,
        Bottom = 6,
        BottomLeft = 7,
        BottomRight = 8
    }

    public enum skBorderType
    {
        None,
        Line,
        Round
    }

    public enum skLineBreakMode
    {
        None,
        LineBreak_WordWrap,
        WordWrap
    }

    public enum skTrianglePosition
    {
        None,
        Top,
        Bottom,
        Left,
        Right
    }

    public enum skImageLayout
    {
        Horizontal,
        Vertical
    }

    public enum skLineStyle
    {
        None,
        Solid,
        Dash
    }

    public enum skButtonType
    {
        Normal
    }

    public enum skButtonStyle
    {
        Normal
    }

    public enum skToolTipType
    {
        Normal
    }

    public enum skTextState
    {
        Normal,
        Enabled,
        Hover
    }

    public enum skProgressBarType
    {
        drawColor,
        drawImageBoth
    }

    public enum skKeyType
    {
        Normal,
        GameSkillKey,
        GameAimKey,
        GameMouseKey,
        GameMoveKey,
        GameFullScreen
    }

    /// <summary>
    /// Nine-slice borders of a background image, "left,top,right,bottom" in mSplit; iLeft, iTop,
    /// iRight and iBottom read its parts (0 where a part is missing or not a number).
    /// </summary>
    public class skSplit
    {
        public static readonly skSplit None = new skSplit();
        public static readonly skSplit Empty = new skSplit(0, 0, 0, 0);

        public string mSplit = "";

        public skSplit() { }

        public skSplit(int left, int top, int right, int bottom)
        {
            mSplit = left + "," + top + "," + right + "," + bottom;
        }

        public int iLeft { get { return Part(0); } }
        public int iTop { get { return Part(1); } }
        public int iRight { get { return Part(2); } }
        public int iBottom { get { return Part(3); } }

        private int Part(int index)
        {
            string[] parts = (mSplit ?? "").Split(',');
            int value = 0;
            if (index < parts.Length)
            {
                int.TryParse(parts[index].Trim(), out value);
            }
            return value;
        }
    }

    /// <summary>
    /// Corner radii of a border: top left, top right, bottom right, bottom left.
    /// </summary>
    public struct skBorderRadius
    {
        public int TopLeft;
        public int TopRight;
        public int BottomRight;
        public int BottomLeft;

        public skBorderRadius(int all) : this(all, all, all, all) { }

        public skBorderRadius(int topLeft, int topRight, int bottomRight, int bottomLeft)
        {
            TopLeft = topLeft;
            TopRight = topRight;
            BottomRight = bottomRight;
            BottomLeft = bottomLeft;
        }
    }

    public class skTextFormat
    {
    }

    /// <summary>
    /// A piece of special text in a label: what it shows, how it is drawn, where it was laid out
    /// (Region, IndexText) and its mouse state (0 normal, 1 hover, 2 pressed).
    /// </summary>
    public class skItemInfo : EventArgs
    {
        public string Key;
        public string Value;
        public string Text;
        public Font DrawFont;
        public Color TextColor;
        public Color TextColorChecked;
        public Color TextColorChecking;
        public Color BackColor;
        public Color BackColorChecked;
        public Color BackColorChecking;
        public int Type;
        public ContentAlignment AlignText;
        public Image Icon;
        public Size DrawImageSize;
        public int State;
        public Rectangle Region;
        public int IndexText;
    }

    /// <summary>
    /// A text with its special pieces, keyed like skLabel.DictSpecial.
    /// </summary>
    public class skContentFormat
    {
        public string Text;
        public Dictionary<string, skItemInfo> DictItems = new Dictionary<string, skItemInfo>();

        public skContentFormat(string text)
        {
            Text = text;
        }

        public void AddItem(skItemInfo item)
        {
            DictItems[item.Key] = item;
        }
    }
}
