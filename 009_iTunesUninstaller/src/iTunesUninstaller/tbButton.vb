' Holds the state and sizing rules of a button built directly on Control, whose look depends on
' background images, per-mouse-state images, an icon, text, tip text, a badge number and shadow
' settings. Most property setters store a value and then call one of three things. Invalidate
' repaints the control. ReSetSize fits the control to its image when tbAutoSize is on. AdjustSize
' fits it around icon, text, tip and close area when tbAutoSizeEx is on. Mouse and focus overrides
' move m_MouseState among leave, hover and down, repainting only on a change, and two ToolTip
' instances are created lazily and disposed together.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports System

Namespace quameVik.Components
<DefaultEvent("Click")> _
Partial Public Class tbButton
    Inherits Control
    Public Sub New()
        ' Chains to the constructor overload that takes a Boolean, passing True.
        Me.New(True)

    End Sub
#Region " 依赖属性定义 "

    ''' <summary>
    ''' Maps straight onto ControlStyles.Selectable, which decides whether the control can take
    ''' focus; the repaint lets the new style show at once.
    ''' </summary>
    Public Shadows Property Selectable() As Boolean
        Get
            Return Me.GetStyle(ControlStyles.Selectable)
        End Get
        Set(ByVal value As Boolean)
            Me.SetStyle(ControlStyles.Selectable, value)
            Me.Invalidate()
        End Set
    End Property

    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            ' Assigns and repaints only on a real change, so setting the same value twice causes
            ' no extra invalidation.
            If MyBase.Enabled <> value Then
                MyBase.Enabled = value
                Me.Invalidate()
            End If
        End Set
    End Property

      ''' <summary>
      ''' Shadows the base Text and reads and writes m_Text, the same field as tbText, so setting it
      ''' does not change MyBase.Text or raise the base TextChanged.
      ''' </summary>
      Public Shadows Property Text() As String
        Get
            Return m_Text
        End Get
        Set(ByVal Value As String)
            Me.m_Text = Value
            ' Null or empty text skips AdjustSize, so clearing the text keeps the current size and
            ' only repaints.
            If Not String.IsNullOrEmpty(m_Text) Then
                AdjustSize()
            End If

            Me.Invalidate()

        End Set
    End Property

    Public Property tbSplit() As String
        Get
            Return m_Split.GetString
        End Get
        Set(ByVal value As String)
            ' The string is parsed into m_Split by tbSplitStructure.FromString and read back
            ' through GetString, so the getter returns that structure's text form, not the string
            ' that was set.
            m_Split = tbSplitStructure.FromString(value)
            Me.Invalidate()
        End Set
    End Property

    Public Property tbImageMouseLeave() As Image
        Get
            Return m_imgMouseLeave
        End Get
        Set(ByVal value As Image)
            m_imgMouseLeave = value
            ' ReSetSize uses this image for the size only when tbAutoSize is on and no background
            ' image is set; the hover and down images below rank after it in that order.
            ReSetSize()
        End Set
    End Property

    Public Property tbImageMouseHover() As Image
        Get
            Return m_imgMouseHover
        End Get
        Set(ByVal value As Image)
            m_imgMouseHover = value
            ReSetSize()
        End Set
    End Property

    Public Property tbImageMouseDown() As Image
        Get
            Return m_imgMouseDown
        End Get
        Set(ByVal value As Image)
            m_imgMouseDown = value
            ReSetSize()
        End Set
    End Property

    Public Property tbEndEllipsis() As Boolean
        Get
            Return m_EndEllipsis
        End Get
        Set(ByVal value As Boolean)
            m_EndEllipsis = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Shadows the base AutoSize and keeps its own flag in m_AutoSize, which tbAutoSize reads and
    ''' writes.
    ''' </summary>
    Public Shadows Property AutoSize() As Boolean
        Get
            Return m_AutoSize
        End Get
        Set(ByVal value As Boolean)
            m_AutoSize = value
            ' tbAutoSize reads back the value just stored, so turning it on gives the control the
            ' background image's full size. When this is reached through tbAutoSize, the ReSetSize
            ' that follows then narrows the width by the background state; for example a 400x50
            ' image with a state of 4 ends at 100x50.
            If Me.tbAutoSize AndAlso Not m_ImageBackground Is Nothing Then
                Me.Size = m_ImageBackground.Size
            End If
            Me.Invalidate()
        End Set
    End Property

    <Description("是否根据图片大小自动调整按钮大小"), Browsable(True)> _
    Public Property tbAutoSize() As Boolean
        Get
            Return AutoSize
        End Get
        Set(ByVal value As Boolean)
            AutoSize = value
            ReSetSize()
        End Set
    End Property

    <Browsable(True), Description("是否根据Icon与Text自动调整按钮大小")> _
    Public Property tbAutoSizeEx() As Boolean
        Get
            Return m_AutoSizeEx
        End Get
        Set(ByVal value As Boolean)
            m_AutoSizeEx = value
            AdjustSize()
            ' AdjustSize runs first. Then, only in the designer and with image auto size off, the
            ' location and size last recorded by OnLocationChanged and OnResize are put back, and
            ' empty records are skipped.
            If Not m_AutoSize AndAlso Me.DesignMode Then
                If Not m_LastLocation.IsEmpty Then
                    Me.Location = m_LastLocation
                End If
                If Not m_LastSize.IsEmpty Then
                    Me.Size = m_LastSize
                End If
            End If
            Me.Invalidate()
        End Set
    End Property

    Public Property tbText() As String
        Get
            Return m_Text
        End Get
        Set(ByVal value As String)
            m_Text = value
            If Not String.IsNullOrEmpty(m_Text) Then
                AdjustSize()
            End If
            Me.Invalidate()
        End Set
    End Property

    Public Property tbTextColor() As Color
        Get
            Return m_TextColor
        End Get
        Set(ByVal value As Color)
            ' Any hover, down or disabled color that still equals the old base color follows the
            ' new one, while a color set on its own is kept. For example, with all four black and
            ' hover set to red, setting white turns down and disabled white and leaves hover red.
            ' The comparisons must run before m_TextColor is overwritten.
            If value <> m_TextColor Then
                If m_TextColorDown = m_TextColor Then
                    m_TextColorDown = value
                End If
                If m_TextColorHover = m_TextColor Then
                    m_TextColorHover = value
                End If
                If m_TextColorDisable = m_TextColor Then
                    m_TextColorDisable = value
                End If
                m_TextColor = value
            End If
            Me.Invalidate()
        End Set
    End Property

    Public Property tbTextColorHover() As Color
        Get
            Return m_TextColorHover
        End Get
        Set(ByVal value As Color)
            ' No repaint here; the new color shows on the next invalidation, such as a mouse state
            ' change.
            m_TextColorHover = value
        End Set
    End Property

    Public Property tbTextColorDown() As Color
        Get
            Return m_TextColorDown
        End Get
        Set(ByVal value As Color)
            m_TextColorDown = value
        End Set
    End Property

    Public Property tbTextColorDisable() As Color
        Get
            Return m_TextColorDisable
        End Get
        Set(ByVal value As Color)
            m_TextColorDisable = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbTextAlign() As ContentAlignment
        Get
            Return m_TextAlign
        End Get
        Set(ByVal value As ContentAlignment)
            m_TextAlign = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbTextMouseDownPlace() As Integer
        Get
            Return m_TextMouseDownPlace
        End Get
        Set(ByVal value As Integer)
            ' Stored only, with no repaint.
            m_TextMouseDownPlace = value
        End Set
    End Property

    Public Property tbIconImage() As Image
        Get
            Return m_Icon
        End Get
        Set(ByVal value As Image)
            m_Icon = value
            ReSetSize()
        End Set
    End Property

    Public Property tbIconMouseLeave() As Image
        Get
            Return m_IconMouseLeave
        End Get
        Set(ByVal value As Image)
            m_IconMouseLeave = value
            ReSetSize()
        End Set
    End Property

    Public Property tbIconMouseHover() As Image
        Get
            Return m_IconMouseHover
        End Get
        Set(ByVal value As Image)
            m_IconMouseHover = value
            ReSetSize()
        End Set
    End Property

    Public Property tbIconMouseDown() As Image
        Get
            Return m_IconMouseDown
        End Get
        Set(ByVal value As Image)
            m_IconMouseDown = value
            ReSetSize()
        End Set
    End Property

    Public Property tbIconImageState() As ImageState
        Get
            Return m_IconState
        End Get
        Set(ByVal value As ImageState)
            ' AdjustSize divides the icon width by this value to get the width of one frame, so a
            ' change re-fits and repaints, and the same value does nothing.
            If m_IconState <> value Then
                m_IconState = value
                ReSetSize()
            End If
        End Set
    End Property

    Public Property tbIconImageAlign() As ContentAlignment
        Get
            Return m_IconImageAlign
        End Get
        Set(ByVal value As ContentAlignment)
            m_IconImageAlign = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbIconHoldPlace() As Boolean
        Get
            Return m_IconHoldPlace
        End Get
        Set(ByVal value As Boolean)
            m_IconHoldPlace = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbIconPlaceText() As Integer
        Get
            Return m_IconPlaceText
        End Get
        Set(ByVal value As Integer)
            m_IconPlaceText = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbIconMore() As Boolean
        Get
            Return m_ShowMoreIcon
        End Get
        Set(ByVal value As Boolean)
            m_ShowMoreIcon = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbToolTip() As String
        Get
            Return m_ToolTip
        End Get
        Set(ByVal value As String)
            m_ToolTip = value
            ' Only a non-empty tip re-fits the control and binds the text to m_ToolTipControl.
            ' Setting an empty value leaves the size and the text already bound unchanged.
            If Not String.IsNullOrEmpty(m_ToolTip) Then
                AdjustSize()
                SetTipText()
            End If
        End Set
    End Property

    <Description("显示在按钮上的提示文字颜色，仅在允许在按钮上显示提示文本的时候有效")> _
    Public Property tbToolTipColor() As Color
        Get
            Return m_ToolTipColor
        End Get
        Set(ByVal value As Color)
            m_ToolTipColor = value
            Me.Invalidate()
        End Set
    End Property

    <Browsable(True), Description("显示在按钮上的提示文字字体，仅在允许在按钮上显示提示文本的时候有效")> _
    Public Property tbToolTipFont() As Font
        Get
            Return m_ToolTipFont
        End Get
        Set(ByVal value As Font)
            m_ToolTipFont = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbToolTipTextAlign() As ContentAlignment
        Get
            Return m_ToolTipTextAlign
        End Get
        Set(ByVal value As ContentAlignment)
            m_ToolTipTextAlign = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbShowToolTipOnButton() As Boolean
        Get
            Return m_ShowToolTipOnButton
        End Get
        Set(ByVal value As Boolean)
            m_ShowToolTipOnButton = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbAdriftIconWhenHover() As Boolean
        Get
            Return m_AdriftIconWhenHover
        End Get
        Set(ByVal value As Boolean)
            ' Stored only, with no repaint.
            m_AdriftIconWhenHover = value
        End Set
    End Property

    <Description("是否显示文字阴影"), Browsable(True)> _
    Public Property tbShadow() As Boolean
        Get
            Return m_Shadow
        End Get
        Set(ByVal value As Boolean)
            m_Shadow = value
            Me.Invalidate()
        End Set
    End Property

    <Description("文字阴影的颜色"), Browsable(True)> _
    Public Property tbShadowColor() As Color
        Get
            Return m_ShadowColor
        End Get
        Set(ByVal value As Color)
            m_ShadowColor = value
            Me.Invalidate()
        End Set
    End Property

    <Browsable(True), Description("文字阴影和文字的偏移量")> _
    Public Property tbShadowOffset() As Point
        Get
            Return m_ShadowOffset
        End Get
        Set(ByVal value As Point)
            m_ShadowOffset = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbBadgeNumber() As Integer
        Get
            Return m_BadgeNumber
        End Get
        Set(ByVal value As Integer)
            ' Repaints only when the number actually changes.
            If m_BadgeNumber <> value Then
                m_BadgeNumber = value
                Me.Invalidate()
            End If
        End Set
    End Property

    <Description("气泡数字 tbBadgeNumber 的偏移量"), Browsable(True)> _
    Public Property tbBadgeNumberOffset() As Point
        Get
            Return m_BadgeNumberOffset
        End Get
        Set(ByVal value As Point)
            m_BadgeNumberOffset = value
            Me.Invalidate()
        End Set
    End Property

    Public Property BindingForm() As Form
        Get
            Return m_BindingForm
        End Get
        Set(ByVal value As Form)
            ' Stores only the reference, with no repaint or resize.
            If m_BindingForm IsNot value Then
                m_BindingForm = value
            End If
        End Set
    End Property

    Public Property tbBackgroundImage() As Image
        Get
            Return m_ImageBackground
        End Get
        Set(ByVal value As Image)
            ' Setting a background image clears all three per-state images, so that ReSetSize
            ' sizes from the background. Setting a per-state image later does not clear the
            ' background.
            m_imgMouseLeave = Nothing
            m_imgMouseHover = Nothing
            m_imgMouseDown = Nothing
            m_ImageBackground = value
            ReSetSize()
        End Set
    End Property

    Public Property tbBackgroundImageState() As ImageState
        Get
            Return m_ImageBackgroundState
        End Get
        Set(ByVal value As ImageState)
            ' ReSetSize divides the background image width by this value; for example a
            ' 300-pixel-wide image with a state of 3 gives a 100-pixel-wide control.
            m_ImageBackgroundState = value
            ReSetSize()
        End Set
    End Property

    Public Property tbReadOnly() As Boolean
        Get
            Return m_ReadOnly
        End Get
        Set(ByVal value As Boolean)
            m_ReadOnly = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbReadOnlyText() As Boolean
        Get
            Return m_ReadOnlyText
        End Get
        Set(ByVal value As Boolean)
            m_ReadOnlyText = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbIconReadOnly() As Image
        Get
            Return m_IconReadOnly
        End Get
        Set(ByVal value As Image)
            m_IconReadOnly = value
            ReSetSize()
        End Set
    End Property

    Public Property tbShowNew() As Boolean
        Get
            Return m_ShowNew
        End Get
        Set(ByVal value As Boolean)
            m_ShowNew = value
            Me.Invalidate()
        End Set
    End Property

    Public Property VisibleEx() As Boolean
        Get
            Return mVisibleEx
        End Get
        Set(ByVal value As Boolean)
            ' Hides by collapsing the control to zero size rather than through Visible, keeping
            ' the old Size and MinimumSize in mSize and mMinSize. MinimumSize is cleared before
            ' the size is zeroed, and restored before the size is restored, because otherwise the
            ' minimum would clamp the size. AdjustSize does nothing while mVisibleEx is False.
            If mVisibleEx <> value Then
                If value Then
                    Me.MinimumSize = mMinSize
                    mMinSize = Size.Empty
                    Me.Size = mSize
                    mSize = Size.Empty
                Else
                    mMinSize = Me.MinimumSize
                    Me.MinimumSize = Size.Empty
                    mSize = Me.Size
                    Me.Size = Size.Empty
                End If
                mVisibleEx = value
            End If
        End Set
    End Property

    Private m_ReadOnly As Boolean
    Private m_ReadOnlyText As Boolean

    Private m_IconReadOnly As Image

    Private m_imgMouseLeave As Image
    Private m_imgMouseHover As Image
    Private m_imgMouseDown As Image
    ''' <summary>
    ''' The current mouse state, changed only by the mouse and focus overrides below, each of which
    ''' repaints only when the value actually changes.
    ''' </summary>
    Protected m_MouseState As MouseStates

    '2007-09-06 Add
    Protected m_RectIcon As Rectangle
    Private m_Text As String
    Private m_TextColor As Color
    Private m_TextColorHover As Color
    Private m_TextColorDown As Color
    Private m_TextColorDisable As Color
    Private m_TextAlign As ContentAlignment
    Private m_Icon As Image
    Private m_IconState As ImageState
    Private m_IconMouseLeave As Image
    Private m_IconMouseHover As Image
    Private m_IconMouseDown As Image
    Private m_IconImageAlign As ContentAlignment
    Private m_IconHoldPlace As Boolean
    Private m_IconPlaceText As Integer
    Private m_ShowMoreIcon As Boolean
    Private m_AdriftIconWhenHover As Boolean
    ''' <summary>
    ''' When m_CloseSize is not empty, AdjustSize adds its width plus m_CloseHoldPlace to the fitted
    ''' width.
    ''' </summary>
    Protected m_CloseSize As Size
    Protected m_CloseHoldPlace As Integer
    Private m_ToolTip As String
    Private m_ToolTipColor As Color
    Private m_ToolTipFont As Font
    Private m_ShowToolTipOnButton As Boolean
    ''' <summary>
    ''' The vertical gap AdjustSize puts between the text and the tip text.
    ''' </summary>
    Private m_TextSpaceTip As Integer
    Private m_ToolTipTextAlign As ContentAlignment
    Private m_TextMouseDownPlace As Integer
    ''' <summary>
    ''' Gates the popup shown and hidden by OnMouseEnter and OnMouseLeave.
    ''' </summary>
    Private m_ShowToolTip As Boolean
    ''' <summary>
    ''' The popup instance used on mouse enter, kept apart from m_ToolTipControl, which only has tip
    ''' text bound to it.
    ''' </summary>
    Private m_TextToolTip As ToolTip
    Private m_ImageBackground As Image
    Private m_ImageBackgroundState As ImageState
    Private m_AutoSize As Boolean
    Private m_AutoSizeEx As Boolean
    Private m_Split As tbSplitStructure
    Private m_ShadowColor As Color
    Private m_ShadowOffset As Point
    Private m_Shadow As Boolean
    Private m_EndEllipsis As Boolean
    Private m_BadgeFont As Font
    Private m_BadgeNumber As Integer
    Private m_BadgeNumberOffset As Point
    Private m_BindingForm As Form

    ''' <summary>
    ''' 为生成 ToolTip 的实例
    ''' </summary>
    Private m_ToolTipControl As ToolTip


#End Region

    ''' <summary>
    ''' 文字提示文本
    ''' </summary>
    Private Sub SetTipText()
        '2007-09-06 Change 原逻辑先前未判断信息是否设置，一律重置了一遍状态，但m_ToolTipControl实例却未执行Hide命令，导致自绘ToolTip依旧显示，元生ToolTip无法隐藏
        If String.IsNullOrEmpty(m_ToolTip) Then
            ' With no tip text there is nothing to bind, so no ToolTip is created.
            Exit Sub
        End If

        If m_ToolTipControl Is Nothing Then
            m_ToolTipControl = New ToolTip
            m_ToolTipControl.InitialDelay = 300 '延时 300 毫秒显示提示信息
            m_ToolTipControl.ReshowDelay = 0
            ' The instance is created once and starts inactive. Binding text through SetToolTip
            ' therefore does not by itself make it pop up; the mouse-enter popup comes from
            ' m_TextToolTip.
            m_ToolTipControl.Active = False
        End If

        m_ToolTipControl.SetToolTip(Me, m_ToolTip)
        '2007-09-06 End


    End Sub

    ''' <summary>
    ''' Recorded in the designer while image auto size is off and by the bottom-aligned branch of
    ''' AdjustSize; tbAutoSizeEx restores from it.
    ''' </summary>
    Private m_LastLocation As Point
    Private m_LastSize As Size

    Private m_BadgeImage As Image


    Private m_ShowNew As Boolean
    Private m_imgNew As Image

    Private mSize As Size
    Private mMinSize As Size
    Private mVisibleEx As Boolean

    Public Sub AdjustSize()
        If m_AutoSizeEx = True Then

            ' Each exit below leaves the current size untouched: the first when there is no text,
            ' and the second while the control is collapsed through VisibleEx.
            If m_Text.Length = 0 Then
                Exit Sub
            End If


            '如果空间处于隐藏状态，不需要设置自动大小
            If mVisibleEx = False Then
                Exit Sub
            End If

            Dim SizeText As System.Drawing.Size
            SizeText = TextRenderer.MeasureText(m_Text, Me.Font)

            Dim SizeTip As System.Drawing.Size
            ' The tip is measured with its own font, even when it will not be stacked on the
            ' button.
            SizeTip = TextRenderer.MeasureText(m_ToolTip, m_ToolTipFont)

            Dim SizeTextAndTip As Size = Size.Empty

            ' When the tip is drawn on the button it stacks under the text, so the block is as
            ' wide as the wider of the two and as tall as both plus m_TextSpaceTip.
            If m_ShowToolTipOnButton AndAlso m_ToolTip.Length > 0 Then
                '如果显示在按钮上，调整宽度仅仅根据宽度最大值 
                If SizeText.Width > SizeTip.Width Then
                    SizeTextAndTip = New Size(SizeText.Width, SizeText.Height + m_TextSpaceTip + SizeTip.Height)
                Else
                    SizeTextAndTip = New Size(SizeTip.Width, SizeText.Height + m_TextSpaceTip + SizeTip.Height)
                End If
            Else
                SizeTextAndTip = SizeText
            End If

            ' Starting from the padding: for example, 4 on every side gives 8 for both the width
            ' and the height.
            Dim NewWidth As Integer = Padding.Horizontal
            Dim NewHeight As Integer = Padding.Vertical

            '文字和g提高同时存在~
            If Not m_Icon Is Nothing Then
                Select Case m_IconImageAlign
                    ' A middle-row icon sits beside the text, so only the taller of the icon and
                    ' the text block counts. Icons in other rows stack, so their heights add up
                    ' with m_IconPlaceText between them.
                    Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight
                        If m_Icon.Height > SizeTextAndTip.Height Then
                            NewHeight += m_Icon.Height
                        Else
                            NewHeight += SizeTextAndTip.Height
                        End If
                    Case Else
                        NewHeight += m_Icon.Height + m_IconPlaceText + SizeTextAndTip.Height
                End Select

                Select Case m_IconImageAlign
                    ' In the center column, the wider of one icon frame and the text block counts;
                    ' otherwise the icon sits beside the text. For example, a 64-pixel icon with a
                    ' state of 4 gives a 16-pixel frame, and with a 60-pixel text, a gap of 5 and
                    ' padding 8, MiddleLeft gives a width of 8+16+5+60=89.
                    Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter

                        If (m_Icon.Width / m_IconState) > SizeTextAndTip.Width Then
                            NewWidth += m_Icon.Width \ CInt(m_IconState)
                        Else
                            NewWidth += SizeTextAndTip.Width

                        End If
                    Case Else

                        NewWidth += m_Icon.Width \ CInt(m_IconState) + m_IconPlaceText + SizeTextAndTip.Width

                End Select

            Else
                ' Without an icon, the text block alone sets the size inside the padding.
                NewWidth += SizeTextAndTip.Width
                NewHeight += SizeTextAndTip.Height
            End If

            If Not m_CloseSize.IsEmpty Then
                NewWidth += m_CloseSize.Width + m_CloseHoldPlace
            End If

            ' Adds the tip height and spacing when tip text is set and not already stacked with the text.
            If Me.tbToolTip.Length > 0 AndAlso Not m_ShowToolTipOnButton Then
                NewHeight += (m_TextSpaceTip + TextRenderer.MeasureText(m_ToolTip, m_ToolTipFont).Height)
            End If
            '要求绘制的空间大小与现有大小不一样，需要重新调整
            If Me.Width <> NewWidth OrElse Me.Height <> NewHeight Then

                Select Case Me.m_TextAlign


                    Case ContentAlignment.MiddleCenter, ContentAlignment.MiddleLeft, ContentAlignment.MiddleRight


                        '文字垂直居中，水平方向可以任意调整

                        Me.Size = New Size(NewWidth, Me.Height)
                    Case ContentAlignment.BottomCenter, ContentAlignment.BottomLeft, ContentAlignment.BottomRight
                        '文字底部对齐，垂直位置不变
                        '记录原始位置
                        m_LastLocation = Me.Location

                        ' Bottom rows grow upward. Top moves up by the height gained, so the
                        ' bottom edge stays fixed; for example Top 100 and Height 30 fitted to 40
                        ' gives Top 90, with the bottom still at 130.
                        Me.Location = New Point(Me.Left, Me.Top - (NewHeight - Me.Height))
                        Me.Size = New Size(NewWidth, NewHeight)


                    Case Else

                        ' Top rows take both the fitted width and height and keep their location.
                        Me.Size = New Size(NewWidth, NewHeight)
                End Select
            End If
            End If
    End Sub

    Private Sub ReSetSize()

        ' With image auto size on, the first image found sets the size: the background, with its
        ' width divided by its state, then the leave, hover and down images at full size. The
        ' control repaints whether or not anything was sized.
        If Me.tbAutoSize Then
            If Not m_ImageBackground Is Nothing Then
                Me.Size = New Size(m_ImageBackground.Width \ CInt(m_ImageBackgroundState), m_ImageBackground.Height)
            ElseIf Not m_imgMouseLeave Is Nothing Then
                Me.Size = m_imgMouseLeave.Size
            ElseIf Not m_imgMouseHover Is Nothing Then
                Me.Size = m_imgMouseHover.Size
            ElseIf Not m_imgMouseDown Is Nothing Then
                Me.Size = m_imgMouseDown.Size
            End If
        End If

        Me.Invalidate()
    End Sub


#Region " 更新控件状态 "
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The base is disposed first, then each ToolTip this class created lazily, skipping any
        ' that were never made.
        MyBase.Dispose(disposing)
        If disposing = True Then

            If Not m_TextToolTip Is Nothing Then
                Me.m_TextToolTip.Dispose()
            End If

            'Added 2007-09-06
            If Not m_ToolTipControl Is Nothing Then
                Me.m_ToolTipControl.Dispose()
            End If
            'Added f2007-09-06
        End If

    End Sub


    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        MyBase.OnTextChanged(e)
        ' MyBase.Text reads the base control text, which is stored through tbText with the
        ' resize and repaint done there.
        Me.tbText = MyBase.Text
    End Sub

    Protected Overrides Sub OnFontChanged(ByVal e As System.EventArgs)
        MyBase.OnFontChanged(e)
        ' The text measurements in AdjustSize use Font and Padding, so a change to either re-fits
        ' the control.
        AdjustSize()
    End Sub

    Protected Overrides Sub OnPaddingChanged(ByVal e As System.EventArgs)
        MyBase.OnPaddingChanged(e)
        AdjustSize()
    End Sub


    Protected Overrides Sub OnLocationChanged(ByVal e As System.EventArgs)

        ' Only manual moves in the designer are recorded, for tbAutoSizeEx to restore later;
        ' positions set while image auto size is on are not kept.
        If Me.DesignMode Then
            '在设计状态下，保存最后一次位置
            If Me.tbAutoSize = False Then
                m_LastLocation = Me.Location
            End If
        End If

        MyBase.OnLocationChanged(e)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ' Manual sizes in the designer are recorded for the same restore.
        If Me.DesignMode Then
            If Me.tbAutoSize = False Then
                m_LastSize = Me.Size
            End If
        End If
    End Sub
    '添加条件判断，防止自绘ToolTip、外生ToolTip不能共存
    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        MyBase.OnMouseEnter(e)
        ' The popup runs only at run time with m_ShowToolTip on. It shows the tip 15 pixels below
        ' the control when there is a tip that is not drawn on the button, and otherwise shows the
        ' main text at the control's right edge.
        If Not Me.DesignMode AndAlso m_ShowToolTip Then
            If m_TextToolTip Is Nothing Then
                m_TextToolTip = New ToolTip

            End If
            '2007-09-06 Change 如果提示文本不为空，但指定不在按钮上绘制提示文本，则显示提示信息
            If m_ToolTip.Length > 0 AndAlso m_ShowToolTipOnButton = False Then

                m_TextToolTip.Show(m_ToolTip, Me, 0, Me.Height + 15)
            Else

                m_TextToolTip.Show(m_Text, Me, Me.Width, 0)
            End If
            '2007-09-06 End

        End If
    End Sub

    '添加条件判断,防止报错
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        If Not Me.DesignMode AndAlso m_ShowToolTip Then
            If Not m_TextToolTip Is Nothing Then
                ' The popup exists only if OnMouseEnter created it, so that is checked before it
                ' is hidden.
                m_TextToolTip.Hide(Me)
            End If
        End If
        If m_MouseState <> MouseStates.MouseLeave Then
            m_MouseState = MouseStates.MouseLeave
            Me.Invalidate()
        End If
    End Sub


    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)

        ' Requires the event data to be a MouseEventArgs. Click is raised only for the left
        ' button, so right and middle clicks raise nothing.
        Dim EvArgs As MouseEventArgs = DirectCast(e, MouseEventArgs)
        If EvArgs.Button = Windows.Forms.MouseButtons.Left Then
            MyBase.OnClick(e)
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Any movement sets the hover state, so a move after a press turns the down look back into
        ' hover.
        If m_MouseState <> MouseStates.MouseHover Then
            m_MouseState = MouseStates.MouseHover
            Me.Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        If m_MouseState <> MouseStates.MouseDown Then
            m_MouseState = MouseStates.MouseDown
            Me.Invalidate()
        End If
    End Sub


    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' Does not change m_MouseState; it only rebinds the tip text, so the down state stays
        ' until the mouse moves or leaves.
        SetTipText()
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        MyBase.OnGotFocus(e)
        ' Focus shows hover only if the cursor is inside the client area, for example when tabbing
        ' in with the pointer over the button.
        If m_MouseState <> MouseStates.MouseHover Then
            Dim pt As Point = Me.PointToClient(Cursor.Position)
            If Me.ClientRectangle.Contains(pt) Then
                m_MouseState = MouseStates.MouseHover
                Me.Invalidate()
            End If
        End If
    End Sub
    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        MyBase.OnLostFocus(e)
        If m_MouseState <> MouseStates.MouseLeave Then
            m_MouseState = MouseStates.MouseLeave
            Me.Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' Enter raises Click through the base OnClick, skipping this class's override and its cast
        ' to MouseEventArgs, which plain EventArgs would not satisfy.
        If e.KeyCode = Keys.Enter Then
            MyBase.OnClick(New EventArgs)
        End If
    End Sub

#End Region

End Class
End Namespace
