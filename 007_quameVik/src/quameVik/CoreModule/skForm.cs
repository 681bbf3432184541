/*
 * A borderless form base that keeps skin settings (title, status bar, border, buttons, background
 * images) in protected fields behind properties, with virtual hooks that subclasses fill in.
 * OnLoad runs LoadForm once, guarded by mHasLoadForm. LoadForm fixes the font, border and scaling,
 * then calls InitControls and then SetInterface. Location and size changes call the
 * transparent-form hooks and refresh the status bar and region. Closing turns a subclass's cancel
 * flag into a DialogResult, except for forms named frmMain or frmMenu. GetImage reads a named
 * image field by reflection and falls back to a transparent 1×1 bitmap.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using System.Drawing.Text;
using System.Reflection;
using quameVik.CoreFoundation;

namespace quameVik.CoreModule
{
    public partial class skForm : skFormBase
	{
		static skForm()
		{
			// The static constructor runs once, before the first skForm is built or a static
			// member is used, so MyFont.Init has run before any LoadForm reads
			// MyFont.DefaultFontFamilyName.
			MyFont.Init();
		}
		/// <summary>
		/// Borderless and out of the taskbar before the window exists, as LoadForm sets them: a
		/// change to ShowInTaskbar on a window that exists makes the window again (under Mono in
		/// OnLoad, which then runs LoadForm twice and leaves the first window on the screen).
		/// </summary>
		public skForm()
		{
			FormBorderStyle = FormBorderStyle.None;
			ShowInTaskbar = false;
		}
		public static void ReplaceFont(Control ctl)
		{
			
		}
		public virtual bool CanReplaceFont { get; set; }
		/// <summary>
		/// LoadForm sets this as its last step, and OnLoad checks it. A subclass that calls
		/// LoadForm itself before the form loads makes OnLoad skip the background image, LoadForm
		/// and the title refresh.
		/// </summary>
		protected bool mHasLoadForm = false;
		protected bool mHasLoadFormButton = false;
		public virtual LanguageInterface Language { get; set; }
		/// <summary>
		/// This base getter always returns 0 and its setter keeps nothing, so a real title bar
		/// height has to come from an override.
		/// </summary>
		public virtual int skTitleBarHeight
		{
			set
			{
				
			}
			get
			{
				return 0;
			}
		}
		public virtual int skStatusBarHeight
		{
			get
			{
				return 0;
			}
		}
		public virtual Image skBackgroundImage { get; set; }
		[Browsable(false)]
		public virtual skSplit skBackgroundImageSplit { get; set; }
		public virtual string skBackgroundImageSplitString
		{
			set
			{
				
			}
			get
			{
				return null;
			}
		}

		protected int mTitleBarHeight = 35;

		protected bool mShowStatusBar = false;
		protected string mStatusBarLableText = "";
		protected Color mStatusBarLableTextColor = Color.Black;
		/// <summary>
		/// Size 12 is in pixels, not points, because of GraphicsUnit.Pixel.
		/// </summary>
		protected Font mStatusBarLableTextFont = new Font("微软雅黑", 12F, FontStyle.Regular, GraphicsUnit.Pixel);
		protected ContentAlignment mStatusBarLableTextAlign = ContentAlignment.TopLeft;
		protected Padding mStatusBarLableTextPadding = new Padding(0, 0, 0, 0);

		public bool skShowStatusBar
		{
			set
			{
				mShowStatusBar = value;
			}
			get
			{
				return mShowStatusBar;
			}
		}
		public string skStatusBarLableText
		{
			set
			{
				mStatusBarLableText = value;
			}
			get
			{
				return mStatusBarLableText;
			}
		}
		public Color skStatusBarLableTextColor
		{
			set
			{
				mStatusBarLableTextColor = value;
			}
			get
			{
				return mStatusBarLableTextColor;
			}
		}
		public Font skStatusBarLableTextFont
		{
			set
			{
				mStatusBarLableTextFont = value;
			}
			get
			{
				return mStatusBarLableTextFont;
			}
		}
		public ContentAlignment skStatusBarLableTextAlign
		{
			set
			{
				mStatusBarLableTextAlign = value;
			}
			get
			{
				return mStatusBarLableTextAlign;
			}
		}
		public Padding skStatusBarLableTextPadding
		{
			set
			{
				mStatusBarLableTextPadding = value;
			}
			get
			{
				return mStatusBarLableTextPadding;
			}
		}

		protected Color mBackgroundColor = Color.Transparent;
		protected Color mBorderStrokeColor = Color.SteelBlue;
		protected Padding mBorderPadding = new Padding(0, 0, 0, 0);
		protected skBorderType mBorderType = skBorderType.None;
		protected skBorderRadius mBorderRadius = new skBorderRadius(0, 0, 0, 0);
		protected int mBorderWidth = 1;
		[Description("控件的背景颜色")]
		public Color skBackgroundColor
		{
			set
			{
				mBackgroundColor = value;
			}
			get
			{
				return mBackgroundColor;
			}
		}
		public Color skBorderStrokeColor
		{
			set
			{
				mBorderStrokeColor = value;
			}
			get
			{
				return mBorderStrokeColor;
			}
		}
		public Padding skBorderPadding
		{
			set
			{
				if (mBorderPadding != value)
				{
					mBorderPadding = value;
				}
			}
			get
			{
				return mBorderPadding;
			}
		}
		public skBorderType skBorderType
		{
			set
			{
				mBorderType = value;
			}
			get
			{
				return mBorderType;
			}
		}
		[AmbientValue(typeof(skBorderRadius), "0,0,0,0")]
		public skBorderRadius skBorderRadius
		{
			set
			{
				mBorderRadius = value;
			}
			get
			{
				return mBorderRadius;
			}
		}
		public int skBorderWidth
		{
			set
			{
				mBorderWidth = value;
			}
			get
			{
				return mBorderWidth;
			}
		}
		protected Color mStatusBarBackgroundColor = Color.FromArgb(241, 244, 246);
		public Color skStatusBarBackgroundColor
		{
			set
			{
				mStatusBarBackgroundColor = value;
			}
			get
			{
				return mStatusBarBackgroundColor;
			}
		}

		protected Color mTitleBackgroundColor = Color.White;
		public Color skTitleBackgroundColor
		{
			set
			{
				mTitleBackgroundColor = value;
			}
			get
			{
				return mTitleBackgroundColor;
			}
		}
		protected Font mTitleFont = new Font("微软雅黑", 12F, FontStyle.Regular, GraphicsUnit.Pixel);
		public Font skTitleFont
		{
			set
			{
				mTitleFont = value;
			}
			get
			{
				return mTitleFont;
			}
		}
		protected Color mTitleColor = Color.FromArgb(34, 35, 36);
		public Color skTitleColor
		{
			set
			{
				mTitleColor = value;
			}
			get
			{
				return mTitleColor;
			}
		}
		protected bool mShowTitle = true;
		public bool skShowTitle
		{
			set
			{
				mShowTitle = value;
			}
			get
			{
				return mShowTitle;
			}
		}
		protected string mTitle = "";
		public string skTitle
		{
			set
			{
				mTitle = value;
			}
			get
			{
				return mTitle;
			}
		}
		protected Image mIcon = null;
		public Image skIcon
		{
			set
			{
				mIcon = value;
			}
			get
			{
				return mIcon;
			}
		}
		protected Size mIconSize = new Size(16, 16);
		public Size skIconSize
		{
			set
			{
				mIconSize = value;
			}
			get
			{
				return mIconSize;
			}
		}

		protected int mIconPlaceTitle = 5;
		public int skIconPlaceTitle
		{
			set
			{
				mIconPlaceTitle = value;
			}
			get
			{
				return mIconPlaceTitle;
			}
		}
		protected Padding mIconPadding = new Padding(0, 0, 0, 0);
		public Padding skIconPadding
		{
			set
			{
				mIconPadding = value;
			}
			get
			{
				return mIconPadding;
			}
		}

		public virtual bool skInitBackColor
		{
			get
			{
				return true;
			}
		}
		protected Padding mButtonPadding = new Padding(0, 0, 0, 0);
		public Padding skButtonPadding
		{
			set
			{
				mButtonPadding = value;
			}
			get
			{
				return mButtonPadding;
			}
		}
		protected int mButtonDiff = 0;
		public int skButtonDiff
		{
			set
			{
				mButtonDiff = value;
			}
			get
			{
				return mButtonDiff;
			}
		}
		protected Size mButtonSize = new Size(28, 21);
		public virtual Size skButtonSize
		{
			set
			{
				mButtonSize = value;
			}
			get
			{
				return mButtonSize;
			}
		}
		protected bool mShowButtonClose = true;
		public virtual bool skShowButtonClose
		{
			set
			{
				mShowButtonClose = value;
			}
			get
			{
				return mShowButtonClose;
			}
		}
		protected bool mShowButtonMin = true;
		public virtual bool skShowButtonMin
		{
			set
			{
				mShowButtonMin = value;
			}
			get
			{
				return mShowButtonMin;
			}
		}
		protected bool mShowButtonMax = true;
		public virtual bool skShowButtonMax
		{
			set
			{
				mShowButtonMax = value;
			}
			get
			{
				return mShowButtonMax;
			}
		}
		protected skButton btnClose = null;
		protected skButton btnMax = null;
		protected skButton btnMin = null;
		public virtual skButton skButtonClose
		{
			set
			{
				btnClose = value;
			}
			get
			{
				return btnClose;
			}
		}
		public virtual skButton skButtonMax
		{
			set
			{
				btnMax = value;
			}
			get
			{
				return btnMax;
			}
		}
		public virtual skButton skButtonMin
		{
			set
			{
				btnMin = value;
			}
			get
			{
				return btnMin;
			}
		}
		/// <summary>
		/// Reuses a control already in Controls under btnName, or else builds a new skButton. This
		/// method never adds a new button to Controls, so the caller has to.
		/// </summary>
		protected skButton CreateButton(string btnName, string iconName, skImageState iconState)
		{
			skButton btn = null;
			btn = this.Controls[btnName] as skButton;
			if (btn == null)
			{
				btn = new skButton();
			}
			btn.Name = btnName;
			btn.BackColor = System.Drawing.Color.Transparent;
			// Each call adds OnButtonClick to Click again, so call this only once per button name,
			// or one click runs the handler more than once.
			btn.Click += new EventHandler(this.OnButtonClick);
			btn.Dock = DockStyle.None;
			btn.TabStop = false;
			return btn;
		}
		protected virtual void OnButtonClick(object sender, EventArgs e)
		{

		}
		protected virtual void InitButtonLocation()
		{

		}
		[Description("窗体背景图片，可带阴影效果")]
		public virtual Image skTransparentImage { get; set; }
		[Description("窗体上下左右的外沿阴影的边距")]
		public virtual Padding skTransparentImagePadding { get; set; }
		private skSplit mTransparentImageSplit;
		private skTransparentForm mFormBorder;
		protected Dictionary<string, Image> mDictImageClone;
		protected Icon IconClone;
		[Description("背景图片的九宫格切割")]
		[Browsable(false)]
		public virtual skSplit skTransparentImageSplit
		{
			set
			{
				mTransparentImageSplit = value;
			}
			get
			{
				return mTransparentImageSplit;
			}
		}
		public virtual string skTransparentImageSplitString
		{
			set
			{
				
			}
			get
			{
				return null;
			}
		}
		public void SetTransparentImage(Image img, skSplit split, Padding padding)
		{
			// Passing a null path and a null brush clears the border form's custom shape and
			// leaves its BackColor as it is; after that, only the padding is stored.
			SetCustomGraphics(null, null);

			skTransparentImagePadding = padding;
		}
		public void SetCustomGraphics(GraphicsPath graphicsPath, Brush color)
		{
			// With no border form, the call does nothing at all.
			if (mFormBorder != null)
			{
				if (color != null)
				{
					// A non-null brush must be a SolidBrush, since its Color becomes the border
					// form's BackColor; any other brush type throws InvalidCastException.
					mFormBorder.BackColor = ((SolidBrush)color).Color;
				}
				mFormBorder.SetCustomGraphics(graphicsPath);
			}
		}
		public void SetRadius(Color topLeftColor, Color topRightColor, Color bottomLeftColor, Color bottomRightColor)
		{

		}
		/// <summary>
		/// Uses BindingFlags.GetField to read the field named imgName from imgSource, or from
		/// skTransparentImage when imgSource is null. The form is left TopMost afterwards, whatever
		/// it was before.
		/// </summary>
		public virtual Image GetImage(string imgName, Image imgSource = null)
		{
			this.TopMost = false;
			Image img = null;
			try
			{
				// Any failure is swallowed: an unknown field name, a null target, or a value that
				// is not an Image. A field that holds null also ends up in the fallback below, so
				// the caller never gets null.
				img = (Image)typeof(skTransparentImage).InvokeMember(imgName, BindingFlags.GetField, null, imgSource == null ? skTransparentImage : imgSource, new object[] { });
			}
			catch
			{
				//没有这样的图片
			}
			this.TopMost = true;
			if (img != null)
			{

				return img;
			}
			else
			{
				//没有这样的图片，返回透明空图
				Bitmap bmp = new Bitmap(1, 1, System.Drawing.Imaging.PixelFormat.Format32bppArgb);
				// Format32bppArgb keeps the alpha channel, so this single pixel stays fully
				// transparent. Each miss returns a new bitmap, which the caller owns.
				bmp.SetPixel(0, 0, Color.Transparent);
				return bmp;
			}
		}

		protected override void OnShown(EventArgs e)
		{
            base.OnShown(e);

            // Set after base.OnShown, so the shown window gets it, and it overrides the TopMost
            // that GetImage may have left.
            this.TopMost = (FormShowTopMost) || (this.Name == "frmMenu");
		}

		protected override void OnClosed(EventArgs e)
		{
			base.OnClosed(e);
		}

		protected override void OnLoad(EventArgs e)
		{
			base.OnLoad(e);

            if (mHasLoadForm == false)
			{
                // Set before LoadForm, which changes BackColor but not BackgroundImage.
                this.BackgroundImage = FontWang.GetImage("frmBackgroundImage");
				LoadForm();

                if (skShowTitle)
                {
                    // Runs after LoadForm, so InitControls and SetInterface have already run.
                    RefreshShowTitle();
                }
			}

		}

		public void LoadForm()
		{
            ExceptionCatch.TryCatch(delegate
			{
				FrmSearchLocationIcon = new Icon(this.Icon, new Size(16, 16));
			});

            // Keeps the numeric size and the style but swaps the family and forces pixel units.
            // For example, an 8.25-point font becomes an 8.25-pixel font, which is smaller on
            // screen.
            this.Font = new Font(MyFont.DefaultFontFamilyName, this.Font.Size, this.Font.Style, GraphicsUnit.Pixel);

            FormBorderStyle = FormBorderStyle.None;
			ShowInTaskbar = false;
			// With AutoScaleMode.Font, the form scales by the ratio between its current font's
			// average character size and this 6×13 baseline, which is why this comes after the
			// font change.
			AutoScaleDimensions = new SizeF(6F, 13F);
			AutoScaleMode = AutoScaleMode.Font;
			this.BackColor = System.Drawing.Color.White;

            this.Refresh();
			// ResumeLayout(false) holds back the pending layout, and PerformLayout then runs it
			// once before the subclass hooks build controls.
			this.ResumeLayout(false);
			this.PerformLayout();

			// InitControls runs before SetInterface. If either throws, mHasLoadForm stays false.
			InitControls();

			SetInterface();

			mHasLoadForm = true;
		}

		protected virtual void InitControls()
		{
			
		}
		protected virtual void SetInterface()
		{
			
		}
		public virtual void LoadData(params object[] args)
		{
			
		}

		public virtual void SetSkin()
		{
			
		}

		protected virtual void SetTransparentFormLocation()
		{
			
		}
		protected virtual void SetTransparentFormSize()
		{
			
		}
		public virtual void ShowShadow()
		{
			
		}
		public virtual void HideShadow()
		{
			
		}
		public virtual void RefreshRegion()
		{
			
		}

		protected override void OnLocationChanged(EventArgs e)
		{
			base.OnLocationChanged(e);

			// Moves any transparent or shadow form along with this one before the status bar is
			// redrawn.
			SetTransparentFormLocation();

			if (skShowStatusBar)
			{
                RefreshStatusBar();
			}
		}

		protected override void OnSizeChanged(EventArgs e)
		{
			base.OnSizeChanged(e);

			SetTransparentFormSize();

			if (skShowStatusBar)
			{
                RefreshStatusBar();
			}

			// Comes last, so the region is built from the new size.
			RefreshRegion();
		}

		protected override void OnVisibleChanged(EventArgs e)
		{
			base.OnVisibleChanged(e);
		}

        protected override void OnClosing(CancelEventArgs e)
        {
            // These two names bypass BeforeFormClose and leave DialogResult as it is.
            if (this.Name == "frmMain" || this.Name == "frmMenu")
            {
                base.OnClosing(e);
                return;
            }
            bool blnCancelClose = false;
            // Subclasses set the flag to report a cancelled close. e.Cancel is left alone, so the
            // form still closes; the flag gives DialogResult No, and a close with no result yet
            // (not by a button that set one) gives Cancel.
            BeforeFormClose(ref blnCancelClose);
            base.OnClosing(e);
            if (blnCancelClose)
            {
                this.DialogResult = System.Windows.Forms.DialogResult.No;
            }
            else if (this.DialogResult == System.Windows.Forms.DialogResult.None)
            {
                this.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            }

        }

        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            base.OnFormClosed(e);
        }

		protected virtual void BeforeFormClose(ref bool pblnCancelClose)
		{

		}
		protected override void OnPaint(PaintEventArgs e)
		{
			// Set before base.OnPaint, which raises Paint with the same Graphics, so Paint
			// handlers draw with these quality settings.
			e.Graphics.InterpolationMode = InterpolationMode.Bilinear;
			e.Graphics.SmoothingMode = SmoothingMode.HighQuality;
			e.Graphics.CompositingQuality = CompositingQuality.HighQuality;
			e.Graphics.TextRenderingHint = TextRenderingHint.ClearTypeGridFit;

			base.OnPaint(e);
		}
	}
}
