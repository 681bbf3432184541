Namespace quameVik.Components
''' <summary>
''' A label with an icon beside its text (tbIconImage at tbIconImageAlign; with
''' tbIconPlaceText = Right the text starts right of the icon) and a text shadow. Without icon or
''' shadow it paints as a plain Label.
''' </summary>
Public Class tbLabel
    Inherits Label

    Public Enum TitleFont
        ''' <summary>The kit's body text, 9 points.</summary>
        Normal = 9
    End Enum

    Private m_FontSize As TitleFont = TitleFont.Normal
    Private m_AdriftWhenHover As Boolean
    Private m_HideImage As Boolean
    Private m_IconImage As Image
    Private m_IconImageAlign As ContentAlignment = ContentAlignment.MiddleLeft
    Private m_IconPlaceText As ItemPlace = ItemPlace.Right
    Private m_Shadow As Boolean
    Private m_ShadowColor As Color = Color.Gray
    Private m_ShadowOffset As New Point(1, 1)
    Private m_ShowScrolling As Boolean

    ''' <summary>
    ''' Sets the font to the size of the value (Normal: 9 points), keeping family and style.
    ''' </summary>
    Public Property FontSize() As TitleFont
        Get
            Return m_FontSize
        End Get
        Set(ByVal value As TitleFont)
            m_FontSize = value
            Me.Font = New Font(Me.Font.FontFamily, CSng(value), Me.Font.Style)
        End Set
    End Property

    ''' <summary>Kept for the designers: the icon does not move under the mouse.</summary>
    Public Property tbAdriftWhenHover() As Boolean
        Get
            Return m_AdriftWhenHover
        End Get
        Set(ByVal value As Boolean)
            m_AdriftWhenHover = value
        End Set
    End Property

    Public Property tbAutoEllipsis() As Boolean
        Get
            Return Me.AutoEllipsis
        End Get
        Set(ByVal value As Boolean)
            Me.AutoEllipsis = value
        End Set
    End Property

    Public Property tbAutoSize() As Boolean
        Get
            Return Me.AutoSize
        End Get
        Set(ByVal value As Boolean)
            Me.AutoSize = value
        End Set
    End Property

    ''' <summary>Hides the icon while keeping it set.</summary>
    Public Property tbHideImage() As Boolean
        Get
            Return m_HideImage
        End Get
        Set(ByVal value As Boolean)
            m_HideImage = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbIconImage() As Image
        Get
            Return m_IconImage
        End Get
        Set(ByVal value As Image)
            m_IconImage = value
            Me.Invalidate()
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

    Public Property tbIconPlaceText() As ItemPlace
        Get
            Return m_IconPlaceText
        End Get
        Set(ByVal value As ItemPlace)
            m_IconPlaceText = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbShadow() As Boolean
        Get
            Return m_Shadow
        End Get
        Set(ByVal value As Boolean)
            m_Shadow = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbShadowColor() As Color
        Get
            Return m_ShadowColor
        End Get
        Set(ByVal value As Color)
            m_ShadowColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbShadowOffset() As Point
        Get
            Return m_ShadowOffset
        End Get
        Set(ByVal value As Point)
            m_ShadowOffset = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>Kept for the designers: the text is drawn in place, never scrolled.</summary>
    Public Property tbShowScrolling() As Boolean
        Get
            Return m_ShowScrolling
        End Get
        Set(ByVal value As Boolean)
            m_ShowScrolling = value
        End Set
    End Property

    Private ReadOnly Property ShownIcon() As Image
        Get
            Return If(m_HideImage, Nothing, m_IconImage)
        End Get
    End Property

    ''' <summary>
    ''' Auto size makes room for the icon beside the text.
    ''' </summary>
    Public Overrides Function GetPreferredSize(ByVal proposedSize As Size) As Size
        Dim size As Size = MyBase.GetPreferredSize(proposedSize)
        If ShownIcon IsNot Nothing Then
            size = New Size(size.Width + ShownIcon.Width, Math.Max(size.Height, ShownIcon.Height + Padding.Vertical))
        End If
        Return size
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If ShownIcon Is Nothing AndAlso Not m_Shadow Then
            MyBase.OnPaint(e)
            Return
        End If
        Dim g As Graphics = e.Graphics
        Dim content As New Rectangle(Padding.Left, Padding.Top, Width - Padding.Horizontal, Height - Padding.Vertical)
        Dim textRect As Rectangle = content
        If ShownIcon IsNot Nothing Then
            Dim iconRect As New Rectangle(GuiHelper.CalculateImageLoaction(content, Point.Empty, ShownIcon.Size, m_IconImageAlign), ShownIcon.Size)
            g.DrawImage(ShownIcon, iconRect)
            If m_IconPlaceText = ItemPlace.Right Then
                textRect = Rectangle.FromLTRB(iconRect.Right, content.Top, content.Right, content.Bottom)
            End If
        End If
        Dim flags As TextFormatFlags = TextFormatFlags.WordBreak Or TextFormatFlags.NoPrefix
        If AutoEllipsis Then flags = flags Or TextFormatFlags.EndEllipsis
        flags = flags Or GuiHelper.GetAlignmentFlags(TextAlign)
        If m_Shadow Then
            Dim shadowRect As Rectangle = textRect
            shadowRect.Offset(m_ShadowOffset)
            TextRenderer.DrawText(g, Text, Font, shadowRect, m_ShadowColor, flags)
        End If
        TextRenderer.DrawText(g, Text, Font, textRect, If(Enabled, ForeColor, SystemColors.GrayText), flags)
    End Sub

End Class
End Namespace
