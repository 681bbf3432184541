/*
 * Shows a skinned message box and, in input mode, a text prompt. ShowCore creates a new instance,
 * fills in empty text and a default skMsgInfo, and points info.Window at it. It then runs
 * InitControl for the labels, optional check box, link and buttons, InitTextBox when input is
 * wanted, and the size and position steps, before ShowForm shows the box modally. Each button
 * carries a DialogResult that btn_Click copies to the form, which ends the dialog. The same
 * skMsgInfo carries options in and results out, and timed OK buttons count down through timer
 * ticks marshalled to the UI thread with Invoke.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Design;
using System.Timers;
using System.Windows.Forms;

namespace quameVik.CoreModule
{
    public partial class skMessageBox : skForm
    {
        protected MessageBoxButtons mButtons;
        protected skMsgInfo mInfo;
        protected ToolTip mToolTip;
        protected skPictureBox mPictureBox;
        protected skLabel mMessage;
        protected skLabel mMessageDesc;
        protected skButton mCheckBox;
        protected skButton mLinkLabel;
        protected skPanel mTitleLine;
        /// <summary>
        /// Rebuilt on every InitControl call; the buttons are added to Controls in list order.
        /// </summary>
        protected List<skButton> mListBtn;
        /// <summary>
        /// Empty on a new instance, so InitControl derives it from the buttons; InitFormSize then
        /// scales it into the minimum and starting size.
        /// </summary>
        protected Size mMinSize;
        /// <summary>
        /// Unscaled button size; CreateButton passes it through skSize.SetDPISize.
        /// </summary>
        protected Size mSizeBtn = new Size(skGlobal.TportflionBtnWidth, 30);
        /// <summary>
        /// Read only by InitTextBox; while it is null, the text box and error label are centered
        /// above the bottom bar. InitControl's pointTxt positions only the message label.
        /// </summary>
        protected Point? mPointTxt = null;

        protected bool mIsInputMode;
        protected skTextBox mTextBox;
        protected skPanel mLine;
        protected skLabel mErrorLabel;

        protected int diffX;
        protected int diffY;
        protected int diffButton;

        //构造方法
        protected skMessageBox() { }

        #region messageBox相关属性
        public override int skTitleBarHeight { get; set; } = 0;
        public override skSplit skTransparentImageSplit
        {
            get { return default(skSplit); }
        }
        protected Color mColorBG;
        protected Color mColorBGBorder;

        /// <summary>
        /// Seconds left before the OK button clicks itself; Countdown decrements it once per tick.
        /// </summary>
        protected int mTimerCount;
        protected System.Timers.Timer mTimer;
        protected skButton mTimerButton;
        protected string mTimerButtonText;

        /// <summary>
        /// Seconds left before the same button becomes usable; EnableCountdown decrements it once
        /// per tick.
        /// </summary>
        protected int mEnableTimerCount;
        protected System.Timers.Timer mEnableTimer;
        protected skButton mEnableTimerButton;
        protected string mEnableTimerButtonText;

        /// <summary>
        /// The timer fires every second on a thread-pool thread and repeats until stopped, so
        /// Countdown must marshal its work to the UI thread. OnClosed stops it.
        /// </summary>
        protected void StartTimer(skButton btn, string btnText, int time)
        {
            mTimerButton = btn;
            mTimerButtonText = btnText;
            mTimerCount = time;

            mTimer = new System.Timers.Timer();
            mTimer.Interval = 1000;
            mTimer.Elapsed += Countdown;
            mTimer.Start();
        }

        /// <summary>
        /// Same setup as StartTimer, but feeding EnableCountdown; each timer keeps its own copy of
        /// the button's original text.
        /// </summary>
        protected void StartEnableTimer(skButton btn, string btnText, int time)
        {
            mEnableTimerButton = btn;
            mEnableTimerButtonText = btnText;
            mEnableTimerCount = time;

            mEnableTimer = new System.Timers.Timer();
            mEnableTimer.Interval = 1000;
            mEnableTimer.Elapsed += EnableCountdown;
            mEnableTimer.Start();
        }

        /// <summary>
        /// Invoke blocks the timer thread until the UI thread has run the delegate. With time 5,
        /// the ticks put 4, 3, 2 and 1 in the caption, each replacing skString.General in the saved
        /// text, and the fifth tick clicks the button, which sets DialogResult through btn_Click.
        /// The caption only changes if the saved text contains skString.General.
        /// </summary>
        private void Countdown(object sender, ElapsedEventArgs e)
        {
            this.Invoke((EventHandler)(delegate
            {
                mTimerCount--;
                if (mTimerCount > 0)
                {
                    mTimerButton.Text = mTimerButtonText.Replace(skString.General, $"({mTimerCount})");
                    if (mTimer == null) { mTimer.Start(); }
                }
                else
                {
                    mTimerButton.PerformClick();
                }
            }));
        }

        /// <summary>
        /// The button is disabled on the first tick, one second after the start, and stays disabled
        /// while the count is above 0. At 0 the timer stops, the button is enabled, and the caption
        /// becomes the saved text with skString.General removed.
        /// </summary>
        private void EnableCountdown(object sender, ElapsedEventArgs e)
        {
            this.Invoke((EventHandler)(delegate
            {
                mEnableTimerCount--;
                if (mEnableTimerCount > 0)
                {
                    mEnableTimerButton.Text = mEnableTimerButtonText.Replace(skString.General, $"({mEnableTimerCount})");
                    mEnableTimerButton.Enabled = false;
                    if (mEnableTimer == null) { mEnableTimer.Start(); }
                }
                else
                {
                    if (mEnableTimer != null) { mEnableTimer.Stop(); }
                    mEnableTimerButton.Enabled = true;
                    mEnableTimerButton.Text = mEnableTimerButtonText.Replace(skString.General, "");
                }
            }));
        }


        #endregion

        #region 相关方法

        /// <summary>
        /// 创建按钮
        /// </summary>
        /// <param name="strText"></param>
        /// <returns></returns>
        protected virtual skButton CreateButton(string strText, Color textColor, Image imgBG, skImageState imgBGState, DialogResult type, int time = 0)
        {
            // DialogResult travels on the button so btn_Click can copy it to the form. The Name is
            // built from the text, so two buttons with the same text get the same name.
            skButton btn = new skButton
            {
                Name = $"btn{strText}",
                AutoSize = false,
                Size = skSize.SetDPISize(new Size(mSizeBtn.Width, mSizeBtn.Height)),
                Text = strText,
                ForeColor = textColor,
                ImageBackground = imgBG,
                ImageBackgroundStateSplit = imgBGState,
                TextHorAlign = ContentAlignment.TopCenter,
                TextState = skTextState.Enabled,
                State = skImageState.Normal,
                DialogResult = type,
            };
            btn.Click += new EventHandler(btn_Click);
            // Only OK buttons start countdowns, so times passed for Cancel, Yes, No, Abort, Retry
            // or Ignore buttons have no effect. Any nonzero time starts both timers on the same
            // button, and a negative one reaches the zero branch on the first tick.
            if (time != 0)
            {
                if (type == DialogResult.OK)
                {//启动一个倒计时
                    StartEnableTimer(btn, btn.Text, time);
                    StartTimer(btn, btn.Text, time);
                }
            }
            return btn;
        }

        protected virtual skButton CreateCheckBox(string strText, Color textColor, Image imgBG, skImageState imgBGState)
        {
            // A skButton acting as the check box: its None result means clicking it never closes
            // the form, and its checked image comes from the global image list.
            skButton btn = new skButton
            {
                Name = $"btn{strText}",
                AutoSize = false,
                AutoEllipsis = true,
                Size = new Size(24, 24),
                Text = strText,
                ForeColor = textColor,
                ImageBackground = imgBG,
                ImageBackgroundStateSplit = imgBGState,
                TextHorAlign = ContentAlignment.MiddleLeft,
                TextState = skTextState.Enabled,
                State = skImageState.Normal,
                DialogResult = DialogResult.None,
            };
            btn.CheckedChanged += new EventHandler(OnCheckChanged);
            btn.CheckedImageBackground = skImageList.GlobalImageList.PictureBoxCheckBoxSelectedNormal;

            return btn;
        }

        protected virtual void CreateCheckBox(skMsgInfoNew info)
        {
        }
        #endregion
        #region 事件处理程序
        /// <summary>
        /// Setting DialogResult on a modally shown form closes it; a None result leaves it open.
        /// </summary>
        protected virtual void btn_Click(object sender, EventArgs e)
        {
            DialogResult = ((skButton)sender).DialogResult;
        }
        #endregion
        #region 创建控件
        protected virtual void InitControl(string msg, MessageBoxButtons buttonSytle, string[] arrText, skMsgInfo info,
            ContentAlignment contentAlignment = ContentAlignment.MiddleCenter,
            Point? pointTxt = null, string remark = null)
        {
            // mInfo must be set here before InitTextBox, OnSizeChanged, OnClosing or OnClosed run,
            // since each of them reads it.
            mInfo = info;

            // The same contentAlignment is used for both axes of the message text.
            mMessage = new skLabel()
            {
                Text = msg,
                TextVerAlign = contentAlignment,
                TextHorAlign = contentAlignment,
                ForeColor = skGlobal.SkinColor.LabelTextNormal,
                Size = new Size(skGlobal.TportflionWidth, skGlobal.TportflionHeight),
                HoverForecolor = skGlobal.SkinColor.LabelTextHover,
                PressForecolor = skGlobal.SkinColor.LabelTextPressed,
                ToolTipText = info.ToolTipText,
            };
            // Clicking the message moves focus to the form that holds it.
            mMessage.Click += (s, e) =>
            {
                mMessage.Parent.Focus();
            };
            Controls.Add(mMessage);

            mMessageDesc = new skLabel()
            {
                Text = info.MessageDescription,
                TextVerAlign = ContentAlignment.MiddleCenter,
                TextHorAlign = ContentAlignment.MiddleCenter,
                ForeColor = skGlobal.SkinColor.MessageDescriptionTextNormal,
                StateSplit = "0,0,0,12",
                Size = new Size(skGlobal.TportflionWidth, skGlobal.TportflionHeight),
                BackColor = skGlobal.SkinColor.TransportColor,

            };

            // SendToBack moves the description behind the controls already added.
            mMessageDesc.Name = "msgDesc";
            Controls.Add(mMessageDesc);
            mMessageDesc.SendToBack();

            // The check box only appears when CheckBoxText is non-empty, and it shows the inverse
            // of info.Checked: info.Checked true starts it unchecked. OnClosed inverts it back
            // into info.Checked when the box is cancelled.
            if (!string.IsNullOrEmpty(info.CheckBoxText))
            {
                //创建跳过按钮及事件处理程序
                mCheckBox = CreateCheckBox(info.CheckBoxText, skGlobal.SkinColor.LabelTextNormal, null, skImageState.Normal);
                mCheckBox.Image = skGlobal.SkinColor.CheckBoxChecked;
                mCheckBox.CheckedImage = skGlobal.SkinColor.CheckBoxUnChecked;
                mCheckBox.Checked = !info.Checked;

                Controls.Add(mCheckBox);
            }
            //- 创建技术支持按钮及事件处理程序
            mLinkLabel = CreateLink(info.LinkLabelUrl, info);
            // The link control is added whether or not LinkLabelUrl is set.
            Controls.Add(mLinkLabel);

            // A one-pixel line docked to the bottom, so its width follows the form rather than
            // mMinSize, which may still be empty at this point.
            mTitleLine = new skPanel()
            {
                Width = mMinSize.Width,
                Height = 1,
                Dock = DockStyle.Bottom,
                BackColor = skGlobal.SkinColor.LabelStringBorder
            };

            Controls.Add(mTitleLine);

            if (mListBtn != null) mListBtn = null;
            mListBtn = new List<skButton>();

            // OK adds one button, using the default text or arrText[0]. OKCancel adds Cancel then
            // OK with default texts; with arrText it adds OK then Cancel, needs at least two
            // entries, and appends skString.General to arrText[0] so a countdown can show in it.
            // AbortRetryIgnore uses fixed texts and ignores arrText, YesNo uses the default texts,
            // and any other style adds no buttons.
            switch (buttonSytle)
            {
                case MessageBoxButtons.OK:
                    if (arrText == null || arrText.Length == 0)
                    {
                        mListBtn.AddRange(new skButton[] {
                            CreateButton(skString.buttonTextOK,skGlobal.SkinColor.ButtonTextNormal, skGlobal.SkinColor.ButtonOK, skGlobal.SkinColor.ButtonOKState, DialogResult.OK, info.OKTime)
                        });
                    }
                    else
                    {
                        mListBtn.AddRange(new skButton[] {
                            CreateButton(arrText[0],skGlobal.SkinColor.ButtonTextNormal, skGlobal.SkinColor.ButtonOK, skGlobal.SkinColor.ButtonOKState, DialogResult.OK, info.OKTime)
                        });
                    }
                    break;
                case MessageBoxButtons.OKCancel:
                    if (arrText == null || arrText.Length == 0)
                    {
                        mListBtn.AddRange(new skButton[] {
                            CreateButton(skString.buttonTextCancel,
                            skGlobal.SkinColor.ButtonTextNormal, skGlobal.SkinColor.ButtonCancel, skGlobal.SkinColor.ButtonCancelState, DialogResult.Cancel, info.CancelTime),
                            CreateButton (skString.buttonTextOK,skGlobal.SkinColor.ButtonTextNormal, skGlobal.SkinColor.ButtonOK, skGlobal.SkinColor.ButtonOKState, DialogResult.OK, info.OKTime)
                        });
                    }
                    else
                    {
                        mListBtn.AddRange(new skButton[] {
                            CreateButton(arrText[0]+ skString.General,skGlobal.SkinColor.ButtonTextNormal, skGlobal.SkinColor.ButtonOK, skGlobal.SkinColor.ButtonOKState, DialogResult.OK, info.OKTime),
                            CreateButton(arrText[1],skGlobal.SkinColor.ButtonTextNormal, skGlobal.SkinColor.ButtonCancel, skGlobal.SkinColor.ButtonCancelState, DialogResult.Cancel, info.CancelTime)
                    });
                    }
                    break;

                case MessageBoxButtons.AbortRetryIgnore:
                    mListBtn.AddRange(new skButton[] {
                        CreateButton("Ignore", skGlobal.SkinColor.ButtonTextNormal, skGlobal.SkinColor.ButtonCancel, skGlobal.SkinColor.ButtonCancelState, DialogResult.Ignore,  info.CancelTime ),
                        CreateButton("Retry", skGlobal.SkinColor.ButtonTextNormal, skGlobal.SkinColor.ButtonCancel, skGlobal.SkinColor.ButtonCancelState, DialogResult.Retry,info.CancelTime),
                        CreateButton("Abort", skGlobal.SkinColor.ButtonTextNormal, skGlobal.SkinColor.ButtonOK, skGlobal.SkinColor.ButtonOKState, DialogResult.Abort,info.OKTime)});
                    break;
                case MessageBoxButtons.YesNo:
                    mListBtn.AddRange(new skButton[] {
                        CreateButton(skString.buttonTextYES, skGlobal.SkinColor.ButtonTextNormal, skGlobal.SkinColor.ButtonCancel, skGlobal.SkinColor.ButtonCancelState, DialogResult.Yes,info.OKTime),
                        CreateButton(skString.buttonTextNO, skGlobal.SkinColor.ButtonTextNormal, skGlobal.SkinColor.ButtonOK, skGlobal.SkinColor.ButtonOKState, DialogResult.No,info.CancelTime)
                    });
                    break;
            }

            // Runs only while no minimum size is set. Without arrText, each button adds one and a
            // half button widths, except that a Cancel button adds nothing when
            // IsFirstButtonOnLeft is set. With arrText, that Cancel button adds one and a half
            // widths and every other button adds one width plus 5. For default OKCancel with no
            // left flag and a button width of 80, the sum is 240, less TportflionMinDiffWidth; the
            // height is always 140.
            if (mMinSize.IsEmpty)
            {
                int WidthSum = 0;
                foreach (skButton btn in mListBtn)
                {
                    if (arrText == null || arrText.Length == 0)
                    {
                        if (btn.DialogResult != DialogResult.Cancel || !mInfo.IsFirstButtonOnLeft)
                        {//如果不是取消按钮，或是取消按钮放到左边，先加宽度
                            WidthSum += (skGlobal.TportflionBtnWidth * 3 / 2);
                        }
                    }
                    else
                    {
                        if (btn.DialogResult == DialogResult.Cancel && mInfo.IsFirstButtonOnLeft)
                        {//如果是取消按钮且放到了右边
                            WidthSum += (skGlobal.TportflionBtnWidth * 3 / 2);
                        }
                        else
                        {
                            WidthSum += skGlobal.TportflionBtnWidth + 5;
                        }
                    }
                }

                mMinSize = new Size(WidthSum - skGlobal.TportflionMinDiffWidth, 140);
            }
            Size = mMinSize;

            // A given point places the message at the DPI-scaled position and keeps its size.
            // Otherwise the message spans the scaled form width at 77 percent of TportflionHeight,
            // so a height of 100 gives 77.
            if (pointTxt != null)
            {
                Point _pointTxt = (Point)pointTxt;
                mMessage.Location = new Point(skPoint.SetPointX(_pointTxt.X), skPoint.SetPointY(_pointTxt.Y));

            }
            else
            {
                mMessage.Size = new Size(skSize.SetDPIWidth(Width), skGlobal.TportflionHeight * 77 / 100);
            }

            //当添加了按钮组后，才需要添加按钮
            if (mListBtn.Count != 0)
            {
                foreach (skButton btn in mListBtn)
                {
                    Controls.Add(btn);
                }
            }
        }

        /// <summary>
        /// Reads mInfo and the current Width and Height, so it must follow InitControl. Input is
        /// capped at 15 characters, masked when IsPwdMode is set, and starts with SourceText.
        /// </summary>
        protected virtual void InitTextBox(bool hasError = false, string remark = null)
        {
            //输入模式
            mTextBox = new skTextBox()
            {
                skInputMode = true,
                skToolTipText = mInfo.SourceText + " (" + skString.rename009 + ")",
                skWordWrapText = skString.rename009,
                skWordWrapTextColor = skGlobal.SkinColor.SkinCommonColor1,
                skWordWrapTextState = skTextState.Hover,
                skEmptyText = mInfo.EmptyText,
                skEmptyTextColor = skGlobal.SkinColor.TextBoxEmptyTextColor,
                skTipsText = mInfo.SourceText + " (" + skString.rename009 + ")",
                skMaxLength = 15,
                Text = mInfo.SourceText,
                UseSystemPasswordChar = mInfo.IsPwdMode,
                TextAlign = HorizontalAlignment.Center,
                Size = skSize.SetSimpleDPISize(new Size(298, 22)),
                BackColor = skGlobal.SkinColor.InputControlSkyBorderRectangleBackground,
                ForeColor = skGlobal.SkinColor.InputControlSkyBorderTextForground,
            };
            // ShowCore always passes false, so a box it opens starts with the plain border colors
            // and a hidden error label.
            if (hasError)
            {
                mTextBox.skErrorText = mInfo.ErrorMsg;
                mTextBox.skHasErrorState = true;
                mTextBox.HasErrorBackgroundColor = skGlobal.SkinColor.InputControlErrorBorderRectangleBackground;
                mTextBox.HasErrorBorderColor = skGlobal.SkinColor.InputControlErrorBorderRectangle;
                mTextBox.HasErrorForeColor = skGlobal.SkinColor.InputControlErrorBorderTextForground;
            }
            else
            {
                mTextBox.BorderColor = skGlobal.SkinColor.InputControlSkyBorderRectangle;
                mTextBox.FocusedBorderColor = skGlobal.SkinColor.InputControlSkyBorderRectangle;
                mTextBox.HoveredBorderColor = skGlobal.SkinColor.InputControlSkyBorderRectangle;
            }
            // The label width is the ErrorMsg text measured in a DPI-scaled size-10 font, plus 2
            // pixels.
            mErrorLabel = new skLabel()
            {
                AutoSize = true,
                ForeColor = skGlobal.SkinColor.InputControlErrorBorderTextForground,
                Visible = hasError,
                BackColor = skColor.Transparent,
                ToolTipText = mInfo.ErrorMsg,
                Size = new Size(
                       TextRenderer.MeasureText(mInfo.ErrorMsg, new Font("微软雅黑", skSize.SetFontSize(10), FontStyle.Regular)).Width + 2,
                       skSize.SetDPIHeight(22)),
                skAutoCut = true,
                TextVerAlign = ContentAlignment.MiddleLeft,
                TextHorAlign = ContentAlignment.MiddleLeft,
                Text = mInfo.ErrorMsg,
            }; if (mPointTxt != null)
            {
                // With a fixed point, the error label sits 22 units below the text box, and both
                // positions are scaled by skPoint.
                Point _pointTxt = (Point)mPointTxt;
                mTextBox.Location = new Point(skPoint.SetPointX(_pointTxt.X), skPoint.SetPointY(_pointTxt.Y));
                mErrorLabel.Location = new Point(skPoint.SetPointX(_pointTxt.X), skPoint.SetPointY(_pointTxt.Y + 22));
            }
            else
            {
                // Both controls are centered horizontally and stacked up from the bottom bar. With
                // Height 140, both controls 22 high and a bottom bar of 40, the text box goes to Y
                // 61 and the error label to Y 78, overlapping by 5.
                mTextBox.Location = new Point((Width - skSize.SetDPIWidth(mTextBox.Width)) / 2, Height - mErrorLabel.Height - mTextBox.Height - skGlobal.TportflionMinBottombarHeight + 5);
                mErrorLabel.Location = new Point((Width - skSize.SetDPIWidth(mErrorLabel.Width)) / 2, Height - mErrorLabel.Height - skGlobal.TportflionMinBottombarHeight);
            }
            Controls.Add(mTextBox);
            Controls.Add(mErrorLabel);
        }
        #endregion
        #region 初始化窗体尺寸
        /// <summary>
        /// 初始化窗体的大小
        /// </summary>
        protected virtual void InitFormSize()
        {
            // Sets the form to its scaled minimum size. ShowCore calls this last among the sizing
            // steps, so this size replaces the one InitControl assigned.
            MaximumSize = new Size(skSize.SetDPIWidth(mMaxSize.Width), skSize.SetDPIHeight(mMaxSize.Height));
            MinimumSize = new Size(skSize.SetDPIWidth(mMinSize.Width), skSize.SetDPIHeight(mMinSize.Height));
            Size = new Size(skSize.SetDPIWidth(mMinSize.Width), skSize.SetDPIHeight(mMinSize.Height));

        }
        #endregion
        #region 初始化窗体位置
        /// <summary>
        /// 初始化窗体的位置
        /// </summary>
        protected virtual void InitLocation()
        {
            // ShowCore skips this when it is given an ownerWindow rectangle.
            CenterToParent();//获取弹出窗体的相对窗体
        }

        #endregion
        #region 事件重载
        protected override void OnSizeChanged(EventArgs e)
        {
            // When the main window uses the system frame, the box skips base handling, so
            // SizeChanged handlers are not raised and no picture layout happens.
            if (skGlobal.AppMainWindow.skUseSystemWindow) return;

            base.OnSizeChanged(e);
            // The layout and Invalidate run inside a try whose catch swallows every exception, so
            // a failure leaves the previous layout in place with no notice.
            try
            {
                if (!DesignMode)
                {
                    if (mPictureBox != null)
                    {
                        if (mInfo.Picture != null)
                        {
                            mPictureBox.Visible = true;
                            // A PictureSize width of 0 means a 256-pixel square anchored above the
                            // bottom by TportflionMinPictureboxHeight. Otherwise the given size is
                            // placed two thirds of the way down the free height: Height 300 and a
                            // picture height of 90 give Y 140.
                            if (mInfo.PictureSize.Width == 0)
                            {
                                mPictureBox.Size = skSize.SetSimpleDPISize(new Size(16 * 16, 16 * 16));
                                mPictureBox.Location = new Point((Width - skSize.SetDPIWidth(mPictureBox.Width)) / 2, skSize.SetDPIHeight(Height) - skSize.SetDPIHeight(mPictureBox.Height) - skGlobal.TportflionMinPictureboxHeight);
                            }
                            else
                            {
                                mPictureBox.Size = skSize.SetSimpleDPISize(new Size(mInfo.PictureSize.Width, mInfo.PictureSize.Height));
                                mPictureBox.LocationWithFormBounds = new Point((Width - skSize.SetDPIWidth(mPictureBox.Width)) / 2, (Height - skSize.SetDPIHeight(mPictureBox.Height)) * 2 / 3);
                            }
                        }
                        else
                        {
                            mPictureBox.Visible = false;
                        }
                    }
                }
                Invalidate();
            }
            catch { }
        }

        protected override void OnShown(EventArgs e)
        {
            base.OnShown(e);
            // The skin colors are read after base.OnShown, so Shown handlers still see the
            // previous values.
            mColorBG = skGlobal.AppSkinInfo.SkinColor.SkinCommonColor31;
            mColorBGBorder = skGlobal.AppSkinInfo.SkinColor.SkinCommonColor32;

        }
        /// <summary>
        /// With WindowCancel set, every close attempt is cancelled after the base handlers run,
        /// including closes from button clicks, and the check box is cleared.
        /// </summary>
        protected override void OnClosing(System.ComponentModel.CancelEventArgs e)
        {
            base.OnClosing(e);

            if (mInfo.WindowCancel)
            {
                e.Cancel = true;
                if (mCheckBox != null) { mCheckBox.Checked = false; }
            }
        }
        protected override void OnClosed(EventArgs e)
        {
            // Undoes the inversion made in InitControl, but only for a Cancel close; other results
            // leave info.Checked as it was passed in. The check box reference is dropped
            // afterwards.
            if (DialogResult == DialogResult.Cancel && mCheckBox != null)
            {
                mInfo.Checked = !mCheckBox.Checked;
            }
            mCheckBox = null;
            // An input box closed with OK hands the typed text back through SourceText.
            if (DialogResult == DialogResult.OK && mTextBox != null) { mInfo.SourceText = mTextBox.Text; }
            // Stopping both timers here ends the per-second Invoke calls once the box is closed.
            if (mEnableTimer != null) { mEnableTimer.Stop(); }
            if (mTimer != null) { mTimer.Stop(); }
            // IsTimeout overrides whichever button closed the box. The result is set before
            // base.OnClosed, so Closed handlers already see Ignore.
            if (mInfo.IsTimeout)
            {
                Invoke((EventHandler)delegate
                {
                    DialogResult = DialogResult.Ignore;
                });

            }

            base.OnClosed(e);
        }
        protected void OnCheckChanged(object sender, EventArgs e)
        {
        }
        protected void OnLinkLabelClick(object sender, EventArgs e)
        {
        }
        #endregion

        #region 静态方法
        /// <summary>
        /// 显示信息框
        /// </summary>
        /// <param name="owner">显示信息框的父窗体</param>
        /// <param name="msgText">显示的信息</param>
        /// <param name="caption">信息框的标题</param>
        /// <param name="buttonStyle">信息框上的按键</param>
        /// <param name="arrButtonText"></param>
        /// <param name="msgInfo"></param>
        /// <param name="isInputBox">是否使用输入框</param>
        /// <param name="contentAlignment"></param>
        /// <param name="txtPoitn"></param>
        /// <param name="remark"></param>
        /// <returns>信息框点击的按键值</returns>
        public static DialogResult ShowCore(object owner, string msgText, string caption, MessageBoxButtons buttonStyle,
            string[] arrButtonText = null, skMsgInfo msgInfo = null, bool isInputBox = false,
            ContentAlignment contentAlignment = ContentAlignment.MiddleCenter, Point? txtPoitn = null, string remark = null, object ownerWindow = null, bool isDialog = true, bool topMost = false)
        {
            // Null text becomes empty and a null info becomes a fresh skMsgInfo, so later steps
            // never see either as null.
            if (msgText == null)
            {
                msgText = "";
            }
            if (msgInfo == null)
            {
                msgInfo = new skMsgInfo();
            }
            // A new instance per call. Owner uses an as-cast, so an owner that is not a Form
            // leaves the box unowned.
            skMessageBox _mb = new skMessageBox()
            {
                Text = caption,
                StartPosition = FormStartPosition.CenterParent,
                FormBorderStyle = FormBorderStyle.None,
                Icon = msgInfo.FormIcon,
                mName = "skMessageBox",
                Owner = owner as Form,
            };
            if (msgInfo != null)
            {
                msgInfo.Window = _mb;
                // Either info.TopMost or the topMost argument makes the box top-most; neither can
                // turn it off.
                if (msgInfo.TopMost)
                {
                    _mb.TopMost = true;
                    _mb.Activate();
                }
            }
            if (topMost)
            {
                _mb.TopMost = true;
            }

            // The DPI is fixed from the system value before any control is built.
            _mb.SetDpi(skDPI.GetSystemDpi());

            _mb.MaximizeBox = _mb.MinimizeBox = false;
            _mb.ControlBox = true;

            // The order matters. InitControl sets mInfo and the starting size that InitTextBox
            // reads; AdjustMinSize and the location come before AdjustBounds; and InitFormSize
            // resets the size last, just before the box is shown.
            _mb.InitControl(msgText, buttonStyle, arrButtonText, msgInfo, contentAlignment, txtPoitn, remark);
            if (isInputBox)
            {
                _mb.InitTextBox(false, remark);
            }
            _mb.AdjustMinSize();
            // ownerWindow must hold a boxed Rectangle; any other type makes this cast throw
            // InvalidCastException. Its top-left is used in place of centering on the parent.
            if (ownerWindow != null)
            {
                _mb.Location = ((Rectangle)ownerWindow).Location;
            }
            else
            {
                _mb.InitLocation();
            }

            _mb.AdjustBounds(10, 5, 5, 5);
            _mb.InitFormSize();
            _mb.Refresh();

            return ShowForm(_mb, isDialog);
        }

        /// <summary>
        /// The DialogResult is dropped. The returned SourceText changes only when the box closed
        /// with OK and had a text box; otherwise it is whatever msgInfo held before, which is null
        /// for a new skMsgInfo.
        /// </summary>
        public static string ShowTxtBoxCore(object owner, string msgText, string caption, MessageBoxButtons buttonStyle,
        string[] arrButtonText = null, skMsgInfo msgInfo = null, bool isInputBox = true,
        ContentAlignment contentAlignment = ContentAlignment.MiddleCenter, Point? txtPoitn = null, string remark = null)
        {
            if (msgInfo == null)
            {
                msgInfo = new skMsgInfo();
            }
            skMessageBox.ShowCore(owner, msgText, caption, buttonStyle, arrButtonText, msgInfo, isInputBox, contentAlignment, txtPoitn, remark);

            return msgInfo.SourceText;
        }
        /// <summary>
        /// 显示信息框
        /// </summary>
        /// <param name="frm">被显示的窗体</param>
        /// <returns>信息框中被点击的按钮的返回值</returns>
        protected static DialogResult ShowForm(skMessageBox frm, bool isDialog = true)
        {
            // Cancel is the result if ShowDialog throws, and the error message is then shown in a
            // further box. With isDialog false, the form is never shown and OK is returned at
            // once.
            DialogResult dialogResult = DialogResult.Cancel;
            try
            {
                if (isDialog)
                {
                    dialogResult = frm.ShowDialog();
                }
                else
                {
                    dialogResult = DialogResult.OK;
                }
            }
            catch (Exception e)
            {
                skMessageBox.Show(e.Message);
            }

            return dialogResult;
        }
        #endregion
        #region Show
        /// <summary>
        /// 显示信息框
        /// </summary>
        /// <param name="msgText">显示的信息</param>
        /// <returns>信息框点击的按键值</returns>
        public static DialogResult Show(string msgText)
        {
            // Application.ProductName supplies the caption.
            return ShowCore(null, msgText, Application.ProductName, MessageBoxButtons.OK);
        }
        public static DialogResult Show(object owner, string msgText)
        {
            return ShowCore(owner, msgText, Application.ProductName, MessageBoxButtons.OK);
        }
        /// <summary>
        /// 显示信息框
        /// </summary>
        /// <param name="msgText">显示的信息</param>
        /// <param name="caption">信息框的标题</param>
        /// <returns>信息框点击的按键值</returns>
        public static DialogResult Show(string msgText, string caption)
        {
            return ShowCore(null, msgText, caption, MessageBoxButtons.OK);
        }

        public static DialogResult Show(object owner, string msgText, string caption)
        {
            return ShowCore(owner, msgText, caption, MessageBoxButtons.OK);
        }

        /// <summary>
        /// 显示信息框
        /// </summary>
        /// <param name="msgText">显示的信息</param>
        /// <param name="caption">信息框的标题</param>
        /// <param name="buttonSytle">信息框上的按键</param>
        /// <returns>信息框点击的按键值</returns>
        public static DialogResult Show(string msgText, string caption, MessageBoxButtons buttonSytle)
        {
            return ShowCore(null, msgText, caption, buttonSytle);
        }
        /// <summary>
        /// ownerWindow must be null or a boxed Rectangle, the owner is always null, and the text
        /// defaults to MiddleLeft rather than ShowCore's MiddleCenter. Calls with exactly three
        /// arguments go to the overload above, since it needs no defaults filled in.
        /// </summary>
        public static DialogResult Show(string msgText, string caption, MessageBoxButtons buttonSytle, object ownerWindow = null, ContentAlignment contentAlignment = ContentAlignment.MiddleLeft, bool topMost = false)
        {
            return ShowCore(null, msgText, caption, buttonSytle, ownerWindow: ownerWindow, contentAlignment: contentAlignment, topMost: topMost);
        }
        /// <summary>
        /// With four arguments, both this and the overload above fit; C# picks this one because it
        /// needs no default values, so the text stays MiddleCenter.
        /// </summary>
        public static DialogResult Show(string msgText, string caption, MessageBoxButtons buttonSytle, object ownerWindow = null)
        {
            return ShowCore(null, msgText, caption, buttonSytle, ownerWindow: ownerWindow);
        }
        public static DialogResult Show(object owner, string msgText, string caption, MessageBoxButtons buttonSytle)
        {
            return ShowCore(owner, msgText, caption, buttonSytle);
        }

        public static DialogResult Show(object owner, string msgText, string caption, MessageBoxButtons buttonSytle, ContentAlignment contentAlignment)
        {
            return ShowCore(owner, msgText, caption, buttonSytle, contentAlignment: contentAlignment);
        }
        /// <summary>
        /// 显示信息框
        /// </summary>
        /// <param name="msgText">显示的信息</param>
        /// <param name="caption">信息框的标题</param>
        /// <param name="buttonSytle">信息框上的按键</param>
        /// <param name="info">附加信息</param>
        /// <returns>信息框点击的按键值</returns>
        public static DialogResult Show(string msgText, string caption, MessageBoxButtons buttonSytle, skMsgInfo info)
        {
            return ShowCore(null, msgText, caption, buttonSytle, null, info);
        }

        public static DialogResult Show(object owner, string msgText, string caption, MessageBoxButtons buttonSytle, skMsgInfo info)
        {
            return ShowCore(owner, msgText, caption, buttonSytle, null, info);
        }

        public static DialogResult Show(string msgText, string caption, MessageBoxButtons buttonSytle, skMsgInfo info, ContentAlignment contentAlignment)
        {
            return ShowCore(null, msgText, caption, buttonSytle, null, info, contentAlignment: contentAlignment);
        }
        /// <summary>
        /// Passing isDialog false returns OK without showing the box.
        /// </summary>
        public static DialogResult Show(string msgText, string caption, MessageBoxButtons buttonSytle, skMsgInfo info, ContentAlignment contentAlignment, bool isDialog)
        {
            return ShowCore(null, msgText, caption, buttonSytle, null, info, contentAlignment: contentAlignment, isDialog: isDialog);
        }
        public static DialogResult Show(object owner, string msgText, string caption, MessageBoxButtons buttonSytle, skMsgInfo info, ContentAlignment contentAlignment, bool isDialog)
        {
            return ShowCore(owner, msgText, caption, buttonSytle, arrButtonText: null, msgInfo: info, contentAlignment: contentAlignment, isDialog: isDialog);
        }
        public static DialogResult Show(object owner, string msgText, string caption, MessageBoxButtons buttonSytle, skMsgInfo info, ContentAlignment contentAlignment)
        {
            return ShowCore(owner, msgText, caption, buttonSytle, null, info, contentAlignment: contentAlignment);
        }

        /// <summary>
        /// 显示信息框
        /// </summary>
        /// <param name="msgText">显示的信息</param>
        /// <param name="caption">信息框的标题</param>
        /// <param name="buttonSytle">信息框上的按键</param>
        /// <param name="arrButtonText">信息框上的按键文本</param>
        /// <returns>信息框点击的按键值</returns>
        public static DialogResult Show(string msgText, string caption, MessageBoxButtons buttonSytle, string[] arrButtonText)
        {
            // For OKCancel, the array needs at least two texts, and OK uses the first.
            return ShowCore(null, msgText, caption, buttonSytle, arrButtonText, null);
        }
        public static DialogResult Show(object owner, string msgText, string caption, MessageBoxButtons buttonSytle, string[] arrButtonText)
        {
            return ShowCore(owner, msgText, caption, buttonSytle, arrButtonText, null);
        }
        /// <summary>
        /// 输入文本的弹窗
        /// </summary>
        /// <param name="owner"></param>
        /// <param name="caption"></param>
        /// <param name="buttonSytle"></param>
        /// <param name="isInputBox"></param>
        /// <param name="inputBoxPoint"></param>
        /// <returns>返回用户输入的字符串</returns>
        public static string ShowWithTxtBox(object owner, string caption, MessageBoxButtons buttonSytle, bool isInputBox, Point? inputBoxPoint, string remark = null)
        {
            // A fresh skMsgInfo means the result is the typed text after OK and null otherwise.
            // With isInputBox false no text box exists, so the result is always null.
            return ShowTxtBoxCore(owner, skString.rename003, caption, buttonSytle, null, new skMsgInfo(), isInputBox, ContentAlignment.MiddleLeft, inputBoxPoint, remark);
        }
        #endregion
    }
}
