/*
 * Describes the parts of a custom message box as plain data. A shared base carries size,
 * placement, visibility, background image and border. Text parts add a string, font, colour and
 * alignment, and buttons, the check box, the password toggle, the input box and linked text build
 * on those. skMsgInfoNew gathers up to three buttons with the input, message, description,
 * picture, check box and error parts, plus title, form and button-spacing settings. The classes
 * hold no logic of their own; their Action fields are only stored here.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Timers;
using System.Runtime.InteropServices;
using System.Drawing.Drawing2D;


namespace quameVik.CoreModule
{
    public class skMsgControl
    {
        public Size Size;
        public Point Location;
        public Padding Padding;
        public Padding Margin;
        public bool Visible = true;

        public Image skBackgroundImage = null;
        public skImageState skBackgroundImageState = skImageState.Normal;

        public skBorderType skBorderType = skBorderType.None;
        public Color skBorderStrokeColor = Color.Black;
        public skBorderRadius skBorderRadius;
    }
    public class skMsgTextBase : skMsgControl
    {
        public String skText;
        public Font skTextFont;
        public Color skTextColor;
        public ContentAlignment skTextAlign = ContentAlignment.MiddleLeft;
    }
    public class skMsgPicture : skMsgControl
    {
        public Image Image;
    }

    public class skMsgButton : skMsgTextBase
    {
        public Size skIconSize = new Size(17, 17);
        public Image skIcon = null;
        public skImageState skIconState = skImageState.Normal;
        public int ClickTime = 0;
        /// <summary>
        /// ClickTime starts at 0, while EnableTime starts at -1 so it differs from any non-negative
        /// time.
        /// </summary>
        public int EnableTime = -1;
        public bool IsTimeout = true; //点击按钮后超时时间
        public Action Click;
    }
    public class skMsgCheckBoxInfo : skMsgButton //这个类名由于是很久的老类名，所以这样命名了
    { //与skMsgButton相比，仅仅是增加对勾的icon和勾选状态
        public Image skIconCheck = null;
        public bool skChecked = false;
    }
    public class skMsgPwdButton : skMsgButton
    {
        public Image skIconForHide = null;
        public Image skIconForShow = null;
    }



    public class skMsgInput : skMsgTextBase
    {
        public skMsgButton ButtonClear;
        public skMsgPwdButton ButtonPassword;
        /// <summary>
        /// Password display is off by default; '*' is the mask character kept with it.
        /// </summary>
        public Boolean IsPasswordMode = false;
        public char PasswordChar = '*';

        /// <summary>
        /// Length limits default to a range of 0 to 20 characters.
        /// </summary>
        public int MaxLength = 20;
        public int MinLength = 0;
        /// <summary>
        /// A second border colour, separate from the inherited skBorderStrokeColor, defaults to RGB
        /// 106, 180, 255.
        /// </summary>
        public Color skBorderStrokeColorFocus = Color.FromArgb(106, 180, 255);
        public String PlaceHolder;
    }
    public class skMsgText : skMsgTextBase
    {
        /// <summary>
        /// Optional linked-text part attached to this text; it stays null unless assigned.
        /// </summary>
        public skMsgLinkText skMsgLinkInfo;
        public Boolean skWordWrapping = true;
        public int skLineSpace = 0;
    }
    public class skMsgLinkText : skMsgTextBase
    {
        public Image skTextInsideIcon;
        public Size skTextInsideIconSize;
        public String skTextInsideIconStrPlace;
        public Boolean skWordWrapping = true;
        public int skLineSpace = 0;
    }

    public class skMsgInfoNew : skMsgInfo
    {
        /// <summary>
        /// Starts as Guid.Empty until a caller assigns an id.
        /// </summary>
        public Guid MsgGuid;
        public skMsgButton FirstButton;
        public skMsgButton SecondButton;
        public skMsgButton ThreeButton;

        public skMsgInput InputBoxInfo;
        public skMsgText MessageInfo;
        public skMsgText DescriptionInfo;
        public skMsgPicture PictureInfo;
        public skMsgCheckBoxInfo CheckBoxInfo;
        public skMsgText ErrorInfo;

        /// <summary>
        /// Offsets default to zero and the spacing between buttons to 10.
        /// </summary>
        public int DiffX = 0;
        public int DiffY = 0;
        public int DiffButton = 10;
        public MessageBoxButtons Buttons = MessageBoxButtons.OK;
        public Padding ButtonPadding = new Padding(0);

        public String skTitle;
        public Color skTitleBackgroundColor = Color.FromArgb(242, 242, 242);
        public Color skTitleColor = Color.FromArgb(56, 56, 56);
        /// <summary>
        /// Each instance creates its own Font here and its own 10 by 10 Bitmap below; both hold GDI
        /// resources that only Dispose releases.
        /// </summary>
        public Font skTitleFont = new Font("MicrosoftYaHei", 8, FontStyle.Regular, GraphicsUnit.Point);
        public int skTitleBarHeight = 26;

        /// <summary>
        /// The form defaults to at least 300 by 27, shown as a dialog and not top-most.
        /// </summary>
        public Size FormMinSize = new Size(300, 27);
        public Boolean FormDialog = true;
        public Boolean FormTopMost = false;
        public Image FormTranslateImage = new Bitmap(10, 10);
        /// <summary>
        /// The default transparent-image padding is 10 on the left, top and right and 18 at the
        /// bottom.
        /// </summary>
        public Padding FormTransparentImagePadding = new Padding(10, 10, 10, 18);
        public Action FormClose;

        public Padding FormPadding = new Padding(0);
        public Action EventCallBack = null;
    }
}
