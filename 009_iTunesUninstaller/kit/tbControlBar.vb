Namespace quameVik.Components
''' <summary>
''' A progress (or play) bar: tbDownloadImage nine-sliced (tbSplit) as the track under the whole
''' bar, the part up to tbPlayValue in tbPlayImage (or filled in BarColor, else ForeColor), the
''' dot image at the end of that part with tbShowDot, and the percentage in the middle with
''' tbShowText. Value is the same value as a whole number.
''' </summary>
Public Class tbControlBar
    Inherits Control

    Public Enum tbBarDirection
        ''' <summary>The bar fills from the left.</summary>
        Left = 0
        ''' <summary>The other kit version's name for Left.</summary>
        LeftRight = 0
    End Enum

    Private m_Direction As tbBarDirection = tbBarDirection.Left
    Private m_Split As tbSplitStructure
    Private m_DownloadImage As Image
    Private m_PlayImage As Image
    Private m_PlayMin As Integer = 0
    Private m_PlayMax As Integer = 100
    Private m_PlayValue As Double
    Private m_DownMin As Integer = 0
    Private m_DownMax As Integer = 100
    Private m_DownValue As Integer
    Private m_ShowText As Boolean
    Private m_ShowDot As Boolean
    Private m_DotImageState As ImageState = ImageState.OneState
    Private m_DotMouseLeave As Image
    Private m_DotMouseHover As Image
    Private m_DotMouseDown As Image
    Private m_CanDragValue As Boolean
    Private m_IsWaiting As Boolean
    Private m_BarColor As Color = Color.Empty

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    Public Property tbDirection() As tbBarDirection
        Get
            Return m_Direction
        End Get
        Set(ByVal value As tbBarDirection)
            m_Direction = value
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

    Public Property tbDownloadImage() As Image
        Get
            Return m_DownloadImage
        End Get
        Set(ByVal value As Image)
            m_DownloadImage = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbPlayImage() As Image
        Get
            Return m_PlayImage
        End Get
        Set(ByVal value As Image)
            m_PlayImage = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbPlayMin() As Integer
        Get
            Return m_PlayMin
        End Get
        Set(ByVal value As Integer)
            m_PlayMin = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbPlayMax() As Integer
        Get
            Return m_PlayMax
        End Get
        Set(ByVal value As Integer)
            m_PlayMax = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The value shown, kept between tbPlayMin and tbPlayMax.
    ''' </summary>
    Public Property tbPlayValue() As Double
        Get
            Return m_PlayValue
        End Get
        Set(ByVal value As Double)
            m_PlayValue = Math.Max(m_PlayMin, Math.Min(m_PlayMax, value))
            Me.Invalidate()
        End Set
    End Property

    Public Property Value() As Integer
        Get
            Return CInt(m_PlayValue)
        End Get
        Set(ByVal value As Integer)
            tbPlayValue = value
        End Set
    End Property

    ''' <summary>The fill of the played part when there is no tbPlayImage.</summary>
    Public Property BarColor() As Color
        Get
            Return m_BarColor
        End Get
        Set(ByVal value As Color)
            m_BarColor = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>Kept for the designers, as are tbDownMax and tbDownValue: the track is drawn whole.</summary>
    Public Property tbDownMin() As Integer
        Get
            Return m_DownMin
        End Get
        Set(ByVal value As Integer)
            m_DownMin = value
        End Set
    End Property

    Public Property tbDownMax() As Integer
        Get
            Return m_DownMax
        End Get
        Set(ByVal value As Integer)
            m_DownMax = value
        End Set
    End Property

    Public Property tbDownValue() As Integer
        Get
            Return m_DownValue
        End Get
        Set(ByVal value As Integer)
            m_DownValue = value
        End Set
    End Property

    Public Property tbShowText() As Boolean
        Get
            Return m_ShowText
        End Get
        Set(ByVal value As Boolean)
            m_ShowText = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbShowDot() As Boolean
        Get
            Return m_ShowDot
        End Get
        Set(ByVal value As Boolean)
            m_ShowDot = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>The count of slices of the dot image strip; the first slice is drawn.</summary>
    Public Property tbDotImageState() As ImageState
        Get
            Return m_DotImageState
        End Get
        Set(ByVal value As ImageState)
            m_DotImageState = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbDotMouseLeave() As Image
        Get
            Return m_DotMouseLeave
        End Get
        Set(ByVal value As Image)
            m_DotMouseLeave = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>Kept for the designers, as is tbDotMouseDown: the dot keeps its tbDotMouseLeave image.</summary>
    Public Property tbDotMouseHover() As Image
        Get
            Return m_DotMouseHover
        End Get
        Set(ByVal value As Image)
            m_DotMouseHover = value
        End Set
    End Property

    Public Property tbDotMouseDown() As Image
        Get
            Return m_DotMouseDown
        End Get
        Set(ByVal value As Image)
            m_DotMouseDown = value
        End Set
    End Property

    ''' <summary>Kept for the designers: the mouse does not change the value.</summary>
    Public Property tbCanDragValue() As Boolean
        Get
            Return m_CanDragValue
        End Get
        Set(ByVal value As Boolean)
            m_CanDragValue = value
        End Set
    End Property

    ''' <summary>Kept for the designers: no waiting animation is drawn.</summary>
    Public Property tbIsWaiting() As Boolean
        Get
            Return m_IsWaiting
        End Get
        Set(ByVal value As Boolean)
            m_IsWaiting = value
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        If m_DownloadImage IsNot Nothing Then
            GuiHelper.DrawImage(g, ClientRectangle, m_Split, m_DownloadImage)
        End If
        Dim range As Integer = m_PlayMax - m_PlayMin
        Dim fraction As Double = If(range > 0, (m_PlayValue - m_PlayMin) / range, 0)
        Dim played As New Rectangle(0, 0, CInt(Width * fraction), Height)
        If played.Width > 0 Then
            If m_PlayImage IsNot Nothing Then
                GuiHelper.DrawImage(g, played, m_Split, m_PlayImage)
            Else
                Using b As New SolidBrush(If(m_BarColor.IsEmpty, ForeColor, m_BarColor))
                    g.FillRectangle(b, played)
                End Using
            End If
        End If
        If m_ShowDot AndAlso m_DotMouseLeave IsNot Nothing Then
            Dim dotWidth As Integer = m_DotMouseLeave.Width \ CInt(m_DotImageState)
            Dim dest As New Rectangle(played.Right - dotWidth \ 2, (Height - m_DotMouseLeave.Height) \ 2, dotWidth, m_DotMouseLeave.Height)
            g.DrawImage(m_DotMouseLeave, dest, New Rectangle(0, 0, dotWidth, m_DotMouseLeave.Height), GraphicsUnit.Pixel)
        End If
        If m_ShowText Then
            TextRenderer.DrawText(g, String.Format("{0}%", CInt(fraction * 100)), Font, ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine)
        End If
    End Sub

End Class
End Namespace
