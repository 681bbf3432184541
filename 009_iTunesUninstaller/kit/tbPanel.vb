Namespace quameVik.Components
''' <summary>
''' A panel that paints a skin: tbBackgroundImage nine-sliced (tbSplit) over the panel, the
''' watermark at its alignment while tbShowWatermark is set, and a one-pixel inner border in
''' InnerBorderColor (or the window accent colour, the system highlight colour).
''' </summary>
Public Class tbPanel
    Inherits Panel

    Public Enum tbSizeMode
        ''' <summary>The background image is nine-sliced over the whole panel.</summary>
        Stretch
    End Enum

    Private m_BackgroundImage As Image
    Private m_Split As tbSplitStructure
    Private m_SizeMode As tbSizeMode = tbSizeMode.Stretch
    Private m_ShowWatermark As Boolean
    Private m_Watermark As Image
    Private m_WatermarkAlignment As ContentAlignment = ContentAlignment.TopLeft
    Private m_WatermarkLocation As Point
    Private m_InnerBorderColor As Color = Color.Empty
    Private m_UseWindowAccentColor As Boolean

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    Public Property tbBackgroundImage() As Image
        Get
            Return m_BackgroundImage
        End Get
        Set(ByVal value As Image)
            m_BackgroundImage = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbSplit() As String
        Get
            Return m_Split.GetString
        End Get
        Set(ByVal value As String)
            m_Split = tbSplitStructure.FromString(value)
            Me.Invalidate()
        End Set
    End Property

    Public Property SizeMode() As tbSizeMode
        Get
            Return m_SizeMode
        End Get
        Set(ByVal value As tbSizeMode)
            m_SizeMode = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbShowWatermark() As Boolean
        Get
            Return m_ShowWatermark
        End Get
        Set(ByVal value As Boolean)
            m_ShowWatermark = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbWatermark() As Image
        Get
            Return m_Watermark
        End Get
        Set(ByVal value As Image)
            m_Watermark = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbWatermarkAlignment() As ContentAlignment
        Get
            Return m_WatermarkAlignment
        End Get
        Set(ByVal value As ContentAlignment)
            m_WatermarkAlignment = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbWatermarkLocation() As Point
        Get
            Return m_WatermarkLocation
        End Get
        Set(ByVal value As Point)
            m_WatermarkLocation = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The colour of the one-pixel border inside the panel's edge; Color.Empty draws none.
    ''' </summary>
    Public Property InnerBorderColor() As Color
        Get
            Return m_InnerBorderColor
        End Get
        Set(ByVal value As Color)
            m_InnerBorderColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property UseWindowAccentColor() As Boolean
        Get
            Return m_UseWindowAccentColor
        End Get
        Set(ByVal value As Boolean)
            m_UseWindowAccentColor = value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        If m_BackgroundImage IsNot Nothing Then
            GuiHelper.DrawImage(g, ClientRectangle, m_Split, m_BackgroundImage)
        End If
        If m_ShowWatermark AndAlso m_Watermark IsNot Nothing Then
            Dim at As Point = GuiHelper.CalculateImageLoaction(ClientRectangle, m_WatermarkLocation, m_Watermark.Size, m_WatermarkAlignment)
            g.DrawImage(m_Watermark, New Rectangle(at, m_Watermark.Size))
        End If
        Dim border As Color = If(m_UseWindowAccentColor, SystemColors.Highlight, m_InnerBorderColor)
        If Not border.IsEmpty Then
            Using p As New Pen(border)
                g.DrawRectangle(p, 0, 0, Width - 1, Height - 1)
            End Using
        End If
    End Sub

End Class
End Namespace
