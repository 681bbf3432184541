Namespace quameVik.Components
Partial Public Class tbButton

    ''' <summary>
    ''' blnSelectable sets whether the button takes focus (and so the Enter key). Text and tip start
    ''' empty, one image state, text Black in every state but Gray when disabled.
    ''' </summary>
    Public Sub New(ByVal blnSelectable As Boolean)
        MyBase.New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        SetStyle(ControlStyles.Selectable, blnSelectable)
        BackColor = Color.Transparent
        mVisibleEx = True
        m_Text = ""
        m_ToolTip = ""
        m_ImageBackgroundState = ImageState.OneState
        m_IconState = ImageState.OneState
        m_TextColor = Color.Black
        m_TextColorHover = Color.Black
        m_TextColorDown = Color.Black
        m_TextColorDisable = Color.Gray
        m_TextAlign = ContentAlignment.MiddleCenter
        m_IconImageAlign = ContentAlignment.MiddleLeft
        m_ToolTipTextAlign = ContentAlignment.MiddleCenter
        m_ToolTipColor = Color.Gray
        m_ToolTipFont = Font
        m_ShadowColor = Color.Gray
        m_ShadowOffset = New Point(1, 1)
        m_BadgeFont = Font
    End Sub

    ''' <summary>
    ''' The slice of a strip of images for the current state: 0 normal, 1 hover, 2 down, 3 disabled,
    ''' capped by the strip's count (a two-state strip shows its hover slice when down too). A
    ''' read-only button always shows its normal slice.
    ''' </summary>
    Private Function GetStateIndex(ByVal count As ImageState) As Integer
        Dim index As Integer = 0
        If Not Enabled Then
            index = 3
        ElseIf m_ReadOnly Then
            index = 0
        ElseIf m_MouseState = MouseStates.MouseDown Then
            index = 2
        ElseIf m_MouseState = MouseStates.MouseHover Then
            index = 1
        End If
        Return Math.Max(0, Math.Min(index, CInt(count) - 1))
    End Function

    ''' <summary>
    ''' Paints the background slice of the state (or the image of that state), the icon at its
    ''' alignment with the text beside it, the tip under the text when shown on the button, and
    ''' the badge number and "new" mark at the top right.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics

        If m_ImageBackground IsNot Nothing Then
            Dim sliceWidth As Integer = m_ImageBackground.Width \ CInt(m_ImageBackgroundState)
            Dim src As New Rectangle(GetStateIndex(m_ImageBackgroundState) * sliceWidth, 0, sliceWidth, m_ImageBackground.Height)
            GuiHelper.DrawImage(g, ClientRectangle, m_Split, m_ImageBackground, src)
        Else
            Dim img As Image = m_imgMouseLeave
            If m_MouseState = MouseStates.MouseHover AndAlso m_imgMouseHover IsNot Nothing Then img = m_imgMouseHover
            If m_MouseState = MouseStates.MouseDown AndAlso m_imgMouseDown IsNot Nothing Then img = m_imgMouseDown
            If img IsNot Nothing Then g.DrawImage(img, ClientRectangle)
        End If

        Dim content As New Rectangle(Padding.Left, Padding.Top, Width - Padding.Horizontal, Height - Padding.Vertical)
        Dim textRect As Rectangle = content
        Dim icon As Image = If(m_ReadOnly AndAlso m_IconReadOnly IsNot Nothing, m_IconReadOnly, m_Icon)
        Dim iconSrc As Rectangle
        If icon IsNot Nothing Then
            Dim count As ImageState = If(icon Is m_Icon, m_IconState, ImageState.OneState)
            Dim iconWidth As Integer = icon.Width \ CInt(count)
            iconSrc = New Rectangle(GetStateIndex(count) * iconWidth, 0, iconWidth, icon.Height)
        Else
            icon = m_IconMouseLeave
            If m_MouseState = MouseStates.MouseHover AndAlso m_IconMouseHover IsNot Nothing Then icon = m_IconMouseHover
            If m_MouseState = MouseStates.MouseDown AndAlso m_IconMouseDown IsNot Nothing Then icon = m_IconMouseDown
            If icon IsNot Nothing Then iconSrc = New Rectangle(0, 0, icon.Width, icon.Height)
        End If
        If icon IsNot Nothing Then
            m_RectIcon = New Rectangle(GuiHelper.CalculateImageLoaction(content, Point.Empty, iconSrc.Size, m_IconImageAlign), iconSrc.Size)
            g.DrawImage(icon, m_RectIcon, iconSrc, GraphicsUnit.Pixel)
            ' The text takes the side of the content that the icon leaves, m_IconPlaceText away.
            Select Case m_IconImageAlign
                Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft
                    textRect = Rectangle.FromLTRB(m_RectIcon.Right + m_IconPlaceText, content.Top, content.Right, content.Bottom)
                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                    textRect = Rectangle.FromLTRB(content.Left, content.Top, m_RectIcon.Left - m_IconPlaceText, content.Bottom)
                Case ContentAlignment.TopCenter
                    textRect = Rectangle.FromLTRB(content.Left, m_RectIcon.Bottom + m_IconPlaceText, content.Right, content.Bottom)
                Case ContentAlignment.BottomCenter
                    textRect = Rectangle.FromLTRB(content.Left, content.Top, content.Right, m_RectIcon.Top - m_IconPlaceText)
            End Select
        End If

        If m_ShowToolTipOnButton AndAlso m_ToolTip.Length > 0 Then
            Dim tipHeight As Integer = TextRenderer.MeasureText(m_ToolTip, m_ToolTipFont).Height
            Dim tipRect As Rectangle = Rectangle.FromLTRB(textRect.Left, textRect.Bottom - tipHeight, textRect.Right, textRect.Bottom)
            TextRenderer.DrawText(g, m_ToolTip, m_ToolTipFont, tipRect, m_ToolTipColor, GetTextFlags(m_ToolTipTextAlign))
            textRect.Height -= tipHeight + m_TextSpaceTip
        End If

        If m_Text.Length > 0 Then
            Dim color As Color = m_TextColor
            If Not Enabled OrElse m_ReadOnlyText Then
                color = m_TextColorDisable
            ElseIf m_MouseState = MouseStates.MouseDown Then
                color = m_TextColorDown
                textRect.Offset(m_TextMouseDownPlace, m_TextMouseDownPlace)
            ElseIf m_MouseState = MouseStates.MouseHover Then
                color = m_TextColorHover
            End If
            If m_Shadow Then
                Dim shadowRect As Rectangle = textRect
                shadowRect.Offset(m_ShadowOffset)
                TextRenderer.DrawText(g, m_Text, Font, shadowRect, m_ShadowColor, GetTextFlags(m_TextAlign))
            End If
            TextRenderer.DrawText(g, m_Text, Font, textRect, color, GetTextFlags(m_TextAlign))
        End If

        If m_BadgeNumber > 0 Then
            Dim badge As String = If(m_BadgeNumber > 99, "99+", m_BadgeNumber.ToString())
            Dim badgeSize As Size = TextRenderer.MeasureText(badge, m_BadgeFont)
            badgeSize.Width = Math.Max(badgeSize.Width, badgeSize.Height)
            Dim badgeRect As New Rectangle(New Point(Width - badgeSize.Width + m_BadgeNumberOffset.X, m_BadgeNumberOffset.Y), badgeSize)
            If m_BadgeImage IsNot Nothing Then
                g.DrawImage(m_BadgeImage, badgeRect)
            Else
                g.FillEllipse(Brushes.Red, badgeRect)
            End If
            TextRenderer.DrawText(g, badge, m_BadgeFont, badgeRect, Color.White, GetTextFlags(ContentAlignment.MiddleCenter))
        End If

        If m_ShowNew AndAlso m_imgNew IsNot Nothing Then
            g.DrawImage(m_imgNew, Width - m_imgNew.Width, 0, m_imgNew.Width, m_imgNew.Height)
        End If
        PaintProgressAndDot(g)
    End Sub

    Private Function GetTextFlags(ByVal align As ContentAlignment) As TextFormatFlags
        Dim flags As TextFormatFlags = TextFormatFlags.SingleLine Or TextFormatFlags.NoPrefix
        If m_EndEllipsis Then flags = flags Or TextFormatFlags.EndEllipsis
        Return flags Or GuiHelper.GetAlignmentFlags(align)
    End Function

End Class
End Namespace
