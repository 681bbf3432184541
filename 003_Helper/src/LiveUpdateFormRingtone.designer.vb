<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LiveUpdateFormRingtone
    Inherits quameVik.Components.tbBaseGuiForm

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LiveUpdateFormRingtone))
        Me.rtxUpdateLog = New System.Windows.Forms.RichTextBox()
        Me.btnCancel = New quameVik.Components.tbButton()
        Me.btnDownload = New quameVik.Components.tbButton()
        Me.prgDownload = New quameVik.Components.tbControlBar()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.bgwCheckUpdate = New System.ComponentModel.BackgroundWorker()
        Me.btn_close = New quameVik.Components.tbButton()
        Me.btn_minimize = New quameVik.Components.tbButton()
        Me.SuspendLayout()
        '
        'rtxUpdateLog
        '
        Me.rtxUpdateLog.BackColor = System.Drawing.Color.White
        Me.rtxUpdateLog.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxUpdateLog.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.rtxUpdateLog.Location = New System.Drawing.Point(12, 48)
        Me.rtxUpdateLog.Name = "rtxUpdateLog"
        Me.rtxUpdateLog.ReadOnly = True
        Me.rtxUpdateLog.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
        Me.rtxUpdateLog.Size = New System.Drawing.Size(331, 148)
        Me.rtxUpdateLog.TabIndex = 0
        Me.rtxUpdateLog.Text = "     1.12.2 版本于 2016-12-09发布，建议更新" & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(10) & "     更新内容：" & Global.Microsoft.VisualBasic.ChrW(10) & "     1.优化了短信恢复时传回ios设备的效率" & Global.Microsoft.VisualBasic.ChrW(10) & "     2.修" & _
            "复其他已知的bug"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.Transparent
        Me.btnCancel.BindingForm = Nothing
        Me.btnCancel.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.btnCancel.Location = New System.Drawing.Point(248, 219)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.btnCancel.Selectable = True
        Me.btnCancel.Size = New System.Drawing.Size(92, 30)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.TabStop = False
        Me.btnCancel.tbAdriftIconWhenHover = False
        Me.btnCancel.tbAutoSize = False
        Me.btnCancel.tbAutoSizeEx = False
        Me.btnCancel.tbBackgroundImage = My.Resources.Resources.btn_4_white_ringtone
        Me.btnCancel.tbBackgroundImageState = quameVik.Components.ImageState.FourUp
        Me.btnCancel.tbBadgeNumber = 0
        Me.btnCancel.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btnCancel.tbEndEllipsis = False
        Me.btnCancel.tbIconHoldPlace = True
        Me.btnCancel.tbIconImage = Nothing
        Me.btnCancel.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.tbIconImageState = quameVik.Components.ImageState.OneUp
        Me.btnCancel.tbIconMore = False
        Me.btnCancel.tbIconMouseDown = Nothing
        Me.btnCancel.tbIconMouseHover = Nothing
        Me.btnCancel.tbIconMouseLeave = Nothing
        Me.btnCancel.tbIconPlaceText = quameVik.Components.TextIconPlace.Left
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
        Me.btnDownload.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnDownload.ForeColor = System.Drawing.Color.White
        Me.btnDownload.Location = New System.Drawing.Point(148, 219)
        Me.btnDownload.MinimumSize = New System.Drawing.Size(82, 30)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.btnDownload.Selectable = True
        Me.btnDownload.Size = New System.Drawing.Size(92, 30)
        Me.btnDownload.TabIndex = 14
        Me.btnDownload.TabStop = False
        Me.btnDownload.tbAdriftIconWhenHover = False
        Me.btnDownload.tbAutoSize = False
        Me.btnDownload.tbAutoSizeEx = False
        Me.btnDownload.tbBackgroundImage = My.Resources.Resources.btn_4_red
        Me.btnDownload.tbBackgroundImageState = quameVik.Components.ImageState.FourUp
        Me.btnDownload.tbBadgeNumber = 0
        Me.btnDownload.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btnDownload.tbEndEllipsis = False
        Me.btnDownload.tbIconHoldPlace = True
        Me.btnDownload.tbIconImage = Nothing
        Me.btnDownload.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnDownload.tbIconImageState = quameVik.Components.ImageState.OneUp
        Me.btnDownload.tbIconMore = False
        Me.btnDownload.tbIconMouseDown = Nothing
        Me.btnDownload.tbIconMouseHover = Nothing
        Me.btnDownload.tbIconMouseLeave = Nothing
        Me.btnDownload.tbIconPlaceText = quameVik.Components.TextIconPlace.Left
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
        Me.btnDownload.tbText = "立刻更新"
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
        'prgDownload
        '
        Me.prgDownload.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.prgDownload.BackColor = System.Drawing.Color.Transparent
        Me.prgDownload.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.prgDownload.Location = New System.Drawing.Point(12, 207)
        Me.prgDownload.Name = "prgDownload"
        Me.prgDownload.Size = New System.Drawing.Size(331, 14)
        Me.prgDownload.TabIndex = 45
        Me.prgDownload.tbCanDragValue = False
        Me.prgDownload.tbDirection = quameVik.Components.tbControlBar.tbBarDirection.LeftRight
        Me.prgDownload.tbDotImageState = quameVik.Components.ImageState.ThreeUp
        Me.prgDownload.tbDotMouseDown = Nothing
        Me.prgDownload.tbDotMouseHover = Nothing
        Me.prgDownload.tbDotMouseLeave = Nothing
        Me.prgDownload.tbDownloadImage = My.Resources.Resources.app_progress_background
        Me.prgDownload.tbDownMax = 100
        Me.prgDownload.tbDownMin = 0
        Me.prgDownload.tbDownValue = 0
        Me.prgDownload.tbIsWaiting = False
        Me.prgDownload.tbPlayImage = My.Resources.Resources.app_ringtone_progress_value
        Me.prgDownload.tbPlayMax = 100
        Me.prgDownload.tbPlayMin = 0
        Me.prgDownload.tbPlayValue = 0R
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
        Me.lblMessage.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.lblMessage.Location = New System.Drawing.Point(12, 225)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(331, 17)
        Me.lblMessage.TabIndex = 46
        Me.lblMessage.Text = "正在升级..."
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'bgwCheckUpdate
        '
        Me.bgwCheckUpdate.WorkerSupportsCancellation = True
        '
        'btn_close
        '
        Me.btn_close.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_close.BackColor = System.Drawing.Color.Transparent
        Me.btn_close.BindingForm = Nothing
        Me.btn_close.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btn_close.Location = New System.Drawing.Point(326, 3)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.btn_close.Selectable = True
        Me.btn_close.Size = New System.Drawing.Size(24, 24)
        Me.btn_close.TabIndex = 47
        Me.btn_close.tbAdriftIconWhenHover = False
        Me.btn_close.tbAutoSize = True
        Me.btn_close.tbAutoSizeEx = False
        Me.btn_close.tbBackgroundImage = My.Resources.Resources.btn_close_ringtone
        Me.btn_close.tbBackgroundImageState = quameVik.Components.ImageState.ThreeUp
        Me.btn_close.tbBadgeNumber = 0
        Me.btn_close.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btn_close.tbEndEllipsis = False
        Me.btn_close.tbIconHoldPlace = True
        Me.btn_close.tbIconImage = Nothing
        Me.btn_close.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_close.tbIconImageState = quameVik.Components.ImageState.OneUp
        Me.btn_close.tbIconMore = False
        Me.btn_close.tbIconMouseDown = Nothing
        Me.btn_close.tbIconMouseHover = Nothing
        Me.btn_close.tbIconMouseLeave = Nothing
        Me.btn_close.tbIconPlaceText = quameVik.Components.TextIconPlace.Left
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
        'btn_minimize
        '
        Me.btn_minimize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_minimize.BackColor = System.Drawing.Color.Transparent
        Me.btn_minimize.BindingForm = Nothing
        Me.btn_minimize.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btn_minimize.Location = New System.Drawing.Point(296, 3)
        Me.btn_minimize.Name = "btn_minimize"
        Me.btn_minimize.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.btn_minimize.Selectable = True
        Me.btn_minimize.Size = New System.Drawing.Size(24, 24)
        Me.btn_minimize.TabIndex = 48
        Me.btn_minimize.tbAdriftIconWhenHover = False
        Me.btn_minimize.tbAutoSize = True
        Me.btn_minimize.tbAutoSizeEx = False
        Me.btn_minimize.tbBackgroundImage = My.Resources.Resources.btn_min_ringtone
        Me.btn_minimize.tbBackgroundImageState = quameVik.Components.ImageState.ThreeUp
        Me.btn_minimize.tbBadgeNumber = 0
        Me.btn_minimize.tbBadgeNumberOffset = New System.Drawing.Point(0, 0)
        Me.btn_minimize.tbEndEllipsis = False
        Me.btn_minimize.tbIconHoldPlace = True
        Me.btn_minimize.tbIconImage = Nothing
        Me.btn_minimize.tbIconImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_minimize.tbIconImageState = quameVik.Components.ImageState.OneUp
        Me.btn_minimize.tbIconMore = False
        Me.btn_minimize.tbIconMouseDown = Nothing
        Me.btn_minimize.tbIconMouseHover = Nothing
        Me.btn_minimize.tbIconMouseLeave = Nothing
        Me.btn_minimize.tbIconPlaceText = quameVik.Components.TextIconPlace.Left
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
        'LiveUpdateFormRingtone
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(355, 256)
        Me.Controls.Add(Me.btn_minimize)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnDownload)
        Me.Controls.Add(Me.rtxUpdateLog)
        Me.Controls.Add(Me.prgDownload)
        Me.Controls.Add(Me.lblMessage)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "LiveUpdateFormRingtone"
        Me.tbGuiBackground = My.Resources.Resources.frm_bg_blank_ringtone_border
        Me.tbShowIconOnForm = False
        Me.tbShowTitleOnForm = True
        Me.tbSplit = "6,37,6,37"
        Me.tbTitleBackColor = System.Drawing.Color.Transparent
        Me.tbTitleLocation = New System.Drawing.Point(10, 8)
        Me.Text = "更新"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rtxUpdateLog As System.Windows.Forms.RichTextBox
    Friend WithEvents btnCancel As quameVik.Components.tbButton
    Friend WithEvents btnDownload As quameVik.Components.tbButton
    Friend WithEvents prgDownload As quameVik.Components.tbControlBar
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents bgwCheckUpdate As System.ComponentModel.BackgroundWorker
    Friend WithEvents btn_close As quameVik.Components.tbButton
    Friend WithEvents btn_minimize As quameVik.Components.tbButton
End Class
