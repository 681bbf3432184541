<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LiveUpdateForm
    Inherits quameVik.Components.tbBaseGuiForm

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LiveUpdateForm))
        Me.btn_close = New quameVik.Components.tbButton()
        Me.pnlMain = New quameVik.Components.tbPanel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rtfHistory = New System.Windows.Forms.RichTextBox()
        Me.prgDownload = New quameVik.Components.tbControlBar()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.btnCancel = New quameVik.Components.tbButton()
        Me.btnDownload = New quameVik.Components.tbButton()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.bgwCheckUpdate = New System.ComponentModel.BackgroundWorker()
        Me.btn_minimize = New quameVik.Components.tbButton()
        Me.lblTitle = New quameVik.Components.tbLabel()
        Me.pnlMain.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_close
        '
        Me.btn_close.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_close.BackColor = System.Drawing.Color.Transparent
        Me.btn_close.BindingForm = Nothing
        Me.btn_close.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btn_close.Location = New System.Drawing.Point(487, 0)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.btn_close.Selectable = True
        Me.btn_close.Size = New System.Drawing.Size(24, 24)
        Me.btn_close.TabIndex = 10
        Me.btn_close.TabStop = False
        Me.btn_close.tbAdriftIconWhenHover = False
        Me.btn_close.tbAutoSize = True
        Me.btn_close.tbAutoSizeEx = False
        Me.btn_close.tbBackgroundImage = Global.Helper.My.Resources.Resources.btn_close
        Me.btn_close.tbBackgroundImageState = quameVik.Components.ImageState.Leave
        Me.btn_close.tbBadgeNumber = 0
        Me.btn_close.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btn_close.tbEndEllipsis = False
        Me.btn_close.tbIconHoldPlace = True
        Me.btn_close.tbIconImage = Nothing
        Me.btn_close.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_close.tbIconImageState = quameVik.Components.ImageState.NoneState
        Me.btn_close.tbIconMore = False
        Me.btn_close.tbIconMouseDown = Nothing
        Me.btn_close.tbIconMouseHover = Nothing
        Me.btn_close.tbIconMouseLeave = Nothing
        Me.btn_close.tbIconPlaceText = quameVik.Components.ItemPlace.Center
        Me.btn_close.tbIconReadOnly = Nothing
        Me.btn_close.tbImageMouseDown = Nothing
        Me.btn_close.tbImageMouseHover = Nothing
        Me.btn_close.tbImageMouseLeave = Nothing
        Me.btn_close.tbProgressValue = 50
        Me.btn_close.tbReadOnly = False
        Me.btn_close.tbReadOnlyText = False
        Me.btn_close.tbShadow = False
        Me.btn_close.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.btn_close.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.btn_close.tbShowDot = False
        Me.btn_close.tbShowNew = False
        Me.btn_close.tbShowProgress = False
        Me.btn_close.tbShowTip = True
        Me.btn_close.tbShowToolTipOnButton = False
        Me.btn_close.tbSplit = "3,3,3,3"
        Me.btn_close.tbText = ""
        Me.btn_close.tbTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_close.tbTextColor = System.Drawing.Color.White
        Me.btn_close.tbTextColorDisable = System.Drawing.Color.White
        Me.btn_close.tbTextColorDown = System.Drawing.Color.White
        Me.btn_close.tbTextColorHover = System.Drawing.Color.White
        Me.btn_close.tbTextMouseDownPlace = 0
        Me.btn_close.tbToolTip = ""
        Me.btn_close.tbToolTipColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.btn_close.tbToolTipFont = New System.Drawing.Font("宋体", 9.0!)
        Me.btn_close.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_close.VisibleEx = True
        '
        'pnlMain
        '
        Me.pnlMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlMain.BackColor = System.Drawing.Color.White
        Me.pnlMain.Controls.Add(Me.PictureBox1)
        Me.pnlMain.Controls.Add(Me.Panel1)
        Me.pnlMain.Controls.Add(Me.prgDownload)
        Me.pnlMain.Controls.Add(Me.lblMessage)
        Me.pnlMain.Controls.Add(Me.btnCancel)
        Me.pnlMain.Controls.Add(Me.btnDownload)
        Me.pnlMain.Controls.Add(Me.lblInfo)
        Me.pnlMain.Location = New System.Drawing.Point(1, 40)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(509, 332)
        Me.pnlMain.SizeMode = quameVik.Components.tbPanel.tbSizeMode.Stretch
        Me.pnlMain.TabIndex = 11
        Me.pnlMain.tbBackgroundImage = Nothing
        Me.pnlMain.tbShowWatermark = False
        Me.pnlMain.tbSplit = "8,22,8,9"
        Me.pnlMain.tbWatermark = Nothing
        Me.pnlMain.tbWatermarkAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.pnlMain.tbWatermarkLocation = New System.Drawing.Point(0, 0)
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.Helper.My.Resources.Resources.icon_upgrade
        Me.PictureBox1.Location = New System.Drawing.Point(18, 14)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 14
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.Panel1.Controls.Add(Me.rtfHistory)
        Me.Panel1.Location = New System.Drawing.Point(25, 79)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(1)
        Me.Panel1.Size = New System.Drawing.Size(460, 194)
        Me.Panel1.TabIndex = 2
        '
        'rtfHistory
        '
        Me.rtfHistory.BackColor = System.Drawing.Color.White
        Me.rtfHistory.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtfHistory.Location = New System.Drawing.Point(1, 1)
        Me.rtfHistory.Name = "rtfHistory"
        Me.rtfHistory.ReadOnly = True
        Me.rtfHistory.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
        Me.rtfHistory.ShowSelectionMargin = True
        Me.rtfHistory.Size = New System.Drawing.Size(458, 192)
        Me.rtfHistory.TabIndex = 1
        Me.rtfHistory.Text = ""
        '
        'prgDownload
        '
        Me.prgDownload.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.prgDownload.BackColor = System.Drawing.Color.Transparent
        Me.prgDownload.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.prgDownload.Location = New System.Drawing.Point(26, 297)
        Me.prgDownload.Name = "prgDownload"
        Me.prgDownload.Size = New System.Drawing.Size(459, 14)
        Me.prgDownload.TabIndex = 24
        Me.prgDownload.tbCanDragValue = False
        Me.prgDownload.tbDirection = quameVik.Components.tbControlBar.tbBarDirection.Left
        Me.prgDownload.tbDotImageState = quameVik.Components.ImageState.Leave
        Me.prgDownload.tbDotMouseDown = Nothing
        Me.prgDownload.tbDotMouseHover = Nothing
        Me.prgDownload.tbDotMouseLeave = Nothing
        Me.prgDownload.tbDownloadImage = Global.Helper.My.Resources.Resources.app_progress_background
        Me.prgDownload.tbDownMax = 100
        Me.prgDownload.tbDownMin = 0
        Me.prgDownload.tbDownValue = 0
        Me.prgDownload.tbIsWaiting = False
        Me.prgDownload.tbPlayImage = Global.Helper.My.Resources.Resources.app_progress_value
        Me.prgDownload.tbPlayMax = 100
        Me.prgDownload.tbPlayMin = 0
        Me.prgDownload.tbPlayValue = 0.0R
        Me.prgDownload.tbShowDot = False
        Me.prgDownload.tbShowText = True
        Me.prgDownload.tbSplit = "7,0,7,0"
        Me.prgDownload.Text = "TbControlBar1"
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblMessage.ForeColor = System.Drawing.Color.Black
        Me.lblMessage.Location = New System.Drawing.Point(26, 279)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(248, 17)
        Me.lblMessage.TabIndex = 44
        Me.lblMessage.Text = "正在升级..."
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.Transparent
        Me.btnCancel.BindingForm = Nothing
        Me.btnCancel.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(398, 285)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.btnCancel.Selectable = True
        Me.btnCancel.Size = New System.Drawing.Size(89, 25)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.TabStop = False
        Me.btnCancel.tbAdriftIconWhenHover = False
        Me.btnCancel.tbAutoSize = False
        Me.btnCancel.tbAutoSizeEx = False
        Me.btnCancel.tbBackgroundImage = Global.Helper.My.Resources.Resources.btn_4_white
        Me.btnCancel.tbBackgroundImageState = quameVik.Components.ImageState.Down
        Me.btnCancel.tbBadgeNumber = 0
        Me.btnCancel.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btnCancel.tbEndEllipsis = False
        Me.btnCancel.tbIconHoldPlace = True
        Me.btnCancel.tbIconImage = Nothing
        Me.btnCancel.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.tbIconImageState = quameVik.Components.ImageState.NoneState
        Me.btnCancel.tbIconMore = False
        Me.btnCancel.tbIconMouseDown = Nothing
        Me.btnCancel.tbIconMouseHover = Nothing
        Me.btnCancel.tbIconMouseLeave = Nothing
        Me.btnCancel.tbIconPlaceText = quameVik.Components.ItemPlace.Center
        Me.btnCancel.tbIconReadOnly = Nothing
        Me.btnCancel.tbImageMouseDown = Nothing
        Me.btnCancel.tbImageMouseHover = Nothing
        Me.btnCancel.tbImageMouseLeave = Nothing
        Me.btnCancel.tbProgressValue = 50
        Me.btnCancel.tbReadOnly = False
        Me.btnCancel.tbReadOnlyText = False
        Me.btnCancel.tbShadow = False
        Me.btnCancel.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(131, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnCancel.tbShadowOffset = New System.Drawing.Point(0, -1)
        Me.btnCancel.tbShowDot = False
        Me.btnCancel.tbShowNew = False
        Me.btnCancel.tbShowProgress = False
        Me.btnCancel.tbShowTip = True
        Me.btnCancel.tbShowToolTipOnButton = False
        Me.btnCancel.tbSplit = "13,11,13,11"
        Me.btnCancel.tbText = "稍后再说"
        Me.btnCancel.tbTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.tbTextColor = System.Drawing.Color.Black
        Me.btnCancel.tbTextColorDisable = System.Drawing.Color.Black
        Me.btnCancel.tbTextColorDown = System.Drawing.Color.Black
        Me.btnCancel.tbTextColorHover = System.Drawing.Color.Black
        Me.btnCancel.tbTextMouseDownPlace = 0
        Me.btnCancel.tbToolTip = ""
        Me.btnCancel.tbToolTipColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.btnCancel.tbToolTipFont = New System.Drawing.Font("宋体", 9.0!)
        Me.btnCancel.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.VisibleEx = True
        '
        'btnDownload
        '
        Me.btnDownload.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDownload.BackColor = System.Drawing.Color.Transparent
        Me.btnDownload.BindingForm = Nothing
        Me.btnDownload.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnDownload.Location = New System.Drawing.Point(290, 285)
        Me.btnDownload.MinimumSize = New System.Drawing.Size(102, 25)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.btnDownload.Selectable = True
        Me.btnDownload.Size = New System.Drawing.Size(102, 25)
        Me.btnDownload.TabIndex = 12
        Me.btnDownload.TabStop = False
        Me.btnDownload.tbAdriftIconWhenHover = False
        Me.btnDownload.tbAutoSize = False
        Me.btnDownload.tbAutoSizeEx = False
        Me.btnDownload.tbBackgroundImage = Global.Helper.My.Resources.Resources.btn_4_blue
        Me.btnDownload.tbBackgroundImageState = quameVik.Components.ImageState.Down
        Me.btnDownload.tbBadgeNumber = 0
        Me.btnDownload.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btnDownload.tbEndEllipsis = False
        Me.btnDownload.tbIconHoldPlace = True
        Me.btnDownload.tbIconImage = Nothing
        Me.btnDownload.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnDownload.tbIconImageState = quameVik.Components.ImageState.NoneState
        Me.btnDownload.tbIconMore = False
        Me.btnDownload.tbIconMouseDown = Nothing
        Me.btnDownload.tbIconMouseHover = Nothing
        Me.btnDownload.tbIconMouseLeave = Nothing
        Me.btnDownload.tbIconPlaceText = quameVik.Components.ItemPlace.Center
        Me.btnDownload.tbIconReadOnly = Nothing
        Me.btnDownload.tbImageMouseDown = Nothing
        Me.btnDownload.tbImageMouseHover = Nothing
        Me.btnDownload.tbImageMouseLeave = Nothing
        Me.btnDownload.tbProgressValue = 50
        Me.btnDownload.tbReadOnly = False
        Me.btnDownload.tbReadOnlyText = False
        Me.btnDownload.tbShadow = False
        Me.btnDownload.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(21, Byte), Integer))
        Me.btnDownload.tbShadowOffset = New System.Drawing.Point(0, -1)
        Me.btnDownload.tbShowDot = False
        Me.btnDownload.tbShowNew = False
        Me.btnDownload.tbShowProgress = False
        Me.btnDownload.tbShowTip = True
        Me.btnDownload.tbShowToolTipOnButton = False
        Me.btnDownload.tbSplit = "13,11,13,11"
        Me.btnDownload.tbText = "立刻升级"
        Me.btnDownload.tbTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnDownload.tbTextColor = System.Drawing.Color.White
        Me.btnDownload.tbTextColorDisable = System.Drawing.Color.White
        Me.btnDownload.tbTextColorDown = System.Drawing.Color.White
        Me.btnDownload.tbTextColorHover = System.Drawing.Color.White
        Me.btnDownload.tbTextMouseDownPlace = 0
        Me.btnDownload.tbToolTip = ""
        Me.btnDownload.tbToolTipColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.btnDownload.tbToolTipFont = New System.Drawing.Font("宋体", 9.0!)
        Me.btnDownload.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnDownload.VisibleEx = True
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblInfo.Location = New System.Drawing.Point(78, 15)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(407, 56)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "我们一直努力在改进我们的软件，以便它能够给您带来更好的体验以及更好的服务于所有的用户。我们很高兴的通知您新的升级已准备就绪：" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "您正在使用的 {productName} 已经有了一个新的版本：{newVersion}。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'bgwCheckUpdate
        '
        Me.bgwCheckUpdate.WorkerSupportsCancellation = True
        '
        'btn_minimize
        '
        Me.btn_minimize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_minimize.BackColor = System.Drawing.Color.Transparent
        Me.btn_minimize.BindingForm = Nothing
        Me.btn_minimize.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btn_minimize.Location = New System.Drawing.Point(457, 0)
        Me.btn_minimize.Name = "btn_minimize"
        Me.btn_minimize.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.btn_minimize.Selectable = True
        Me.btn_minimize.Size = New System.Drawing.Size(24, 24)
        Me.btn_minimize.TabIndex = 45
        Me.btn_minimize.tbAdriftIconWhenHover = False
        Me.btn_minimize.tbAutoSize = False
        Me.btn_minimize.tbAutoSizeEx = False
        Me.btn_minimize.tbBackgroundImage = Global.Helper.My.Resources.Resources.btn_min
        Me.btn_minimize.tbBackgroundImageState = quameVik.Components.ImageState.Leave
        Me.btn_minimize.tbBadgeNumber = 0
        Me.btn_minimize.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btn_minimize.tbEndEllipsis = False
        Me.btn_minimize.tbIconHoldPlace = True
        Me.btn_minimize.tbIconImage = Nothing
        Me.btn_minimize.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_minimize.tbIconImageState = quameVik.Components.ImageState.NoneState
        Me.btn_minimize.tbIconMore = False
        Me.btn_minimize.tbIconMouseDown = Nothing
        Me.btn_minimize.tbIconMouseHover = Nothing
        Me.btn_minimize.tbIconMouseLeave = Nothing
        Me.btn_minimize.tbIconPlaceText = quameVik.Components.ItemPlace.Center
        Me.btn_minimize.tbIconReadOnly = Nothing
        Me.btn_minimize.tbImageMouseDown = Nothing
        Me.btn_minimize.tbImageMouseHover = Nothing
        Me.btn_minimize.tbImageMouseLeave = Nothing
        Me.btn_minimize.tbProgressValue = 50
        Me.btn_minimize.tbReadOnly = False
        Me.btn_minimize.tbReadOnlyText = False
        Me.btn_minimize.tbShadow = False
        Me.btn_minimize.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.btn_minimize.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.btn_minimize.tbShowDot = False
        Me.btn_minimize.tbShowNew = False
        Me.btn_minimize.tbShowProgress = False
        Me.btn_minimize.tbShowTip = True
        Me.btn_minimize.tbShowToolTipOnButton = False
        Me.btn_minimize.tbSplit = "3,3,3,3"
        Me.btn_minimize.tbText = ""
        Me.btn_minimize.tbTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_minimize.tbTextColor = System.Drawing.Color.White
        Me.btn_minimize.tbTextColorDisable = System.Drawing.Color.White
        Me.btn_minimize.tbTextColorDown = System.Drawing.Color.White
        Me.btn_minimize.tbTextColorHover = System.Drawing.Color.White
        Me.btn_minimize.tbTextMouseDownPlace = 0
        Me.btn_minimize.tbToolTip = ""
        Me.btn_minimize.tbToolTipColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.btn_minimize.tbToolTipFont = New System.Drawing.Font("宋体", 9.0!)
        Me.btn_minimize.tbToolTipTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_minimize.VisibleEx = True
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(27, 7)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(167, 12)
        Me.lblTitle.TabIndex = 46
        Me.lblTitle.tbAdriftWhenHover = False
        Me.lblTitle.tbAutoEllipsis = False
        Me.lblTitle.tbAutoSize = True
        Me.lblTitle.tbHideImage = False
        Me.lblTitle.tbIconImage = Nothing
        Me.lblTitle.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTitle.tbIconPlaceText = quameVik.Components.ItemPlace.Right
        Me.lblTitle.tbShadow = False
        Me.lblTitle.tbShadowColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.lblTitle.tbShadowOffset = New System.Drawing.Point(1, 1)
        Me.lblTitle.tbShowScrolling = False
        Me.lblTitle.Text = "同步助手 有新的版本可以升级"
        '
        'LiveUpdateForm
        '
        Me.ClientSize = New System.Drawing.Size(511, 374)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btn_minimize)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.pnlMain)
        Me.ForeColor = System.Drawing.Color.White
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(45, 140)
        Me.Name = "LiveUpdateForm"
        Me.tbShowTitleOnForm = True
        Me.tbShowWatermark = True
        Me.tbTitleBackColor = System.Drawing.Color.Transparent
        Me.tbTitleForeColor = System.Drawing.Color.Transparent
        Me.Text = "有新的版本可以升级"
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_close As quameVik.Components.tbButton
    Friend WithEvents pnlMain As quameVik.Components.tbPanel
    Friend WithEvents btnCancel As quameVik.Components.tbButton
    Friend WithEvents btnDownload As quameVik.Components.tbButton
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents rtfHistory As System.Windows.Forms.RichTextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents bgwCheckUpdate As System.ComponentModel.BackgroundWorker
    Friend WithEvents prgDownload As quameVik.Components.tbControlBar
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btn_minimize As quameVik.Components.tbButton
    Friend WithEvents lblTitle As quameVik.Components.tbLabel
End Class
