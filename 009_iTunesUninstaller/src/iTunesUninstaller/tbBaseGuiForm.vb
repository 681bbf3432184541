' Implements a skinned form whose appearance comes from images and title settings held in private
' fields; each drawing-related property setter stores its value and calls Invalidate, and OnPaint
' then layers the pieces. The layers are the base background, the nine-slice background image, the
' titlemark, the watermark, the resize mark, and finally the icon and a shadowed title. The
' watermark's on-screen point is cached in m_GuiWatermarkLocationDraw and recomputed whenever the
' image, alignment, location or form size changes. For borderless forms that draw their own title,
' OnLoad adds the WS_SYSMENU style so that clicking the 16×16 icon area can pop up the system menu
' and forward the chosen command.
Imports System.Runtime.InteropServices

Namespace quameVik.Components
Partial Public Class tbBaseGuiForm

    '-----定义一些私有的成员变量----'
    ''' <summary>
    ''' 窗体图形背景，支持九宫切割，切割参数使用 tbSplit 指定
    ''' </summary>
    ''' <remarks></remarks>
    Private m_GuiBackground As Image

    ''' <summary>
    ''' 在窗体中绘制的标题水印图
    ''' </summary>
    ''' <remarks></remarks>
    Private m_GuiTitlemark As Image

    ''' <summary>
    ''' 在窗体中绘制的水印图
    ''' </summary>
    ''' <remarks></remarks>
    Private m_GuiWatermark As Image

    ''' <summary>
    ''' 在窗体中绘制Resize Icon
    ''' </summary>
    ''' <remarks></remarks>
    Private m_GuiResizemark As Image

    ''' <summary>
    ''' 九宫切割参数，用于指定 GuiBackground 的绘图方式
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Split As tbSplitStructure

    ''' <summary>
    ''' Titlemark 的位置坐标（离窗体左上角坐标）
    ''' </summary>
    ''' <remarks></remarks>
    Private m_GuiTitlemarkLocation As Point

    ''' <summary>
    ''' Watermark 的位置坐标
    ''' </summary>
    ''' <remarks></remarks>
    Private m_GuiWatermarkLocation As Point

    ''' <summary>
    ''' Watermark 的方向
    ''' </summary>
    ''' <remarks></remarks>
    Private m_GuiWatermarkAlignment As ContentAlignment

    ''' <summary>
    ''' Watermark 绘制位置坐标
    ''' </summary>
    ''' <remarks></remarks>
    Private m_GuiWatermarkLocationDraw As Point

    ''' <summary>
    ''' 是否启用自动设置窗体大小
    ''' </summary>
    ''' <remarks></remarks>
    Private m_AutoSetFormSize As Boolean

    ''' <summary>
    ''' 是否在图形窗体中绘制自己的标题，用于无边框窗体
    ''' </summary>
    ''' <remarks></remarks>
    Private m_ShowTitleOnForm As Boolean

    ''' <summary>
    ''' 是否在图形窗体中绘制自己的icon，用于无边框窗体
    ''' </summary>
    ''' <remarks></remarks>
    Private m_ShowIconOnForm As Boolean

    ''' <summary>
    ''' 自绘窗体标题的字体颜色
    ''' </summary>
    ''' <remarks></remarks>
    Private m_TitleForeColor As Color

    ''' <summary>
    ''' 自绘窗体标题的阴影颜色
    ''' </summary>
    ''' <remarks></remarks>
    Private m_TitleBackColor As Color

    ''' <summary>
    ''' 自绘窗体标题的字体
    ''' </summary>
    ''' <remarks></remarks>
    Private m_TitleFont As Font

    ''' <summary>
    ''' Title 的位置
    ''' </summary>
    ''' <remarks></remarks>
    Private m_TitleLocation As Point
    '-----定义一些私有的成员变量----'

    '-----定义一些需要暴露给designer的属性，用于设计时的窗体绘制----'
    <System.ComponentModel.Description("Title 位置")> _
    Public Property tbTitleLocation() As Point
        Get
            Return Me.m_TitleLocation
        End Get
        Set(ByVal value As System.Drawing.Point)
            ' Setters of drawing properties end with Invalidate so the next OnPaint picks up the
            ' new value; tbAutoSetFormSize and FunctionMappingKey store their value without
            ' repainting.
            Me.m_TitleLocation = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Drawing the titlemark needs both this flag and a non-null tbGuiTitlemark; setting the image
    ''' alone shows nothing.
    ''' </summary>
    Private m_ShowTitlemark As Boolean
    <System.ComponentModel.Description("是否绘制Title Icon")> _
    Public Property tbShowTitlemark() As Boolean
        Get
            Return Me.m_ShowTitlemark
        End Get
        Set(ByVal value As Boolean)
            Me.m_ShowTitlemark = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Like the titlemark flag, this must be True and tbGuiWatermark non-null before OnPaint draws
    ''' the watermark.
    ''' </summary>
    Private m_ShowWatermark As Boolean
    <System.ComponentModel.Description("是否绘制水印")> _
    Public Property tbShowWatermark() As Boolean
        Get
            Return Me.m_ShowWatermark
        End Get
        Set(ByVal value As Boolean)
            Me.m_ShowWatermark = value
            Me.Invalidate()
        End Set
    End Property


    <System.ComponentModel.Description("窗体图形背景，支持九宫切割，切割参数使用 tbSplit 指定")> _
    Public Property tbGuiBackground() As Image
        Get
            Return Me.m_GuiBackground
        End Get
        Set(ByVal value As System.Drawing.Image)
            Me.m_GuiBackground = value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Description("在窗体中绘制的标题水印图")> _
    Public Property tbGuiTitlemark() As Image
        Get
            Return Me.m_GuiTitlemark
        End Get
        Set(ByVal value As System.Drawing.Image)
            Me.m_GuiTitlemark = value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Description("在窗体中绘制的水印图")> _
    Public Property tbGuiWatermark() As Image
        Get
            Return Me.m_GuiWatermark
        End Get
        Set(ByVal value As System.Drawing.Image)
            Me.m_GuiWatermark = value
            ' The cached draw position depends on the image size, so it is recomputed before the
            ' repaint; otherwise OnPaint would use the point computed for the previous image.
            SetDrawWatermarkLoaction()
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Description("在窗体中绘制的水印图的方向")> _
    Public Property tbGuiWatermarkAlignment() As ContentAlignment
        Get
            Return Me.m_GuiWatermarkAlignment
        End Get
        Set(ByVal value As ContentAlignment)
            Me.m_GuiWatermarkAlignment = value
            ' Alignment changes where the image sits relative to the client rectangle, so the
            ' cached draw point is refreshed here as well.
            SetDrawWatermarkLoaction()
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Description("在窗体中绘制Resize Icon")> _
    Public Property tbGuiResizemark() As Image
        Get
            Return Me.m_GuiResizemark
        End Get
        Set(ByVal value As System.Drawing.Image)
            Me.m_GuiResizemark = value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Description("九宫切割参数，用于指定 tbGuiBackground 的绘图方式。WidthLeft，HeightTop，WidthRight，HeightBotttom")> _
    Public Property tbSplit() As String
        Get
            ' The text form of the nine-slice margins (the setter parses the same form), in the order
            ' WidthLeft, HeightTop, WidthRight, HeightBottom.
            Return Me.m_Split.GetString
        End Get
        Set(ByVal value As String)
            ' The string is parsed into the split structure that OnPaint hands to
            ' GuiHelper.DrawImage, so tbSplit only affects drawing when tbGuiBackground is set.
            Me.m_Split = tbSplitStructure.FromString(value)
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Description("Titlemark 的位置坐标（离窗体左上角坐标）")> _
    Public Property tbGuiTitlemarkLocation() As Point
        Get
            Return Me.m_GuiTitlemarkLocation
        End Get
        Set(ByVal value As Point)
            Me.m_GuiTitlemarkLocation = value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Description("Watermark 的位置坐标")> _
    Public Property tbGuiWatermarkLocation() As Point
        Get
            Return Me.m_GuiWatermarkLocation
        End Get
        Set(ByVal value As Point)
            Me.m_GuiWatermarkLocation = value
            ' The configured location is only an input; OnPaint uses the recomputed
            ' m_GuiWatermarkLocationDraw, not this value directly.
            SetDrawWatermarkLoaction()
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Description("是否启用自动设置窗体大小")> _
    Public Property tbAutoSetFormSize() As Boolean
        Get
            Return Me.m_AutoSetFormSize
        End Get
        Set(ByVal value As Boolean)
            Me.m_AutoSetFormSize = value
        End Set
    End Property

    <System.ComponentModel.Description("是否在图形窗体中绘制自己的标题，用于无边框窗体")> _
    Public Property tbShowTitleOnForm() As Boolean
        Get
            Return Me.m_ShowTitleOnForm
        End Get
        Set(ByVal value As Boolean)
            Me.m_ShowTitleOnForm = value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Description("是否在图形窗体中绘制自己的icon，用于无边框窗体")> _
    Public Property tbShowIconOnForm() As Boolean
        Get
            Return Me.m_ShowIconOnForm
        End Get
        Set(ByVal value As Boolean)
            Me.m_ShowIconOnForm = value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Description("自绘窗体标题的字体颜色")> _
    Public Property tbTitleForeColor() As Color
        Get
            Return Me.m_TitleForeColor
        End Get
        Set(ByVal value As Color)
            Me.m_TitleForeColor = value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Description("自绘窗体标题的阴影颜色")> _
    Public Property tbTitleBackColor() As Color
        Get
            Return Me.m_TitleBackColor
        End Get
        Set(ByVal value As Color)
            Me.m_TitleBackColor = value
            Me.Invalidate()
        End Set
    End Property
    <System.ComponentModel.Description("自绘窗体标题的字体")> _
    Public Property tbTitleFont() As Font
        Get
            Return Me.m_TitleFont
        End Get
        Set(ByVal value As Font)
            Me.m_TitleFont = value
            Me.Invalidate()
        End Set
    End Property

    Private m_functionMappingKey As FunctionKey

    Public Property FunctionMappingKey() As FunctionKey
        Get
            Return m_functionMappingKey
        End Get
        Set(ByVal value As FunctionKey)
            m_functionMappingKey = value
        End Set
    End Property


    '-----计算Watermark的位置坐标----'
    Private Sub SetDrawWatermarkLoaction()
        ' With no watermark the cached point is reset to Point.Empty, so no position from an
        ' earlier image survives; OnPaint skips drawing in that case anyway.
        If Not Me.m_GuiWatermark Is Nothing Then
            ' The result combines the current client rectangle, the configured location, the image
            ' size and the alignment, so it must be refreshed whenever any of those change.
            Me.m_GuiWatermarkLocationDraw = GuiHelper.CalculateImageLoaction(Me.ClientRectangle, Me.m_GuiWatermarkLocation, Me.m_GuiWatermark.Size, Me.m_GuiWatermarkAlignment)
        Else
            m_GuiWatermarkLocationDraw = Point.Empty
        End If
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ' Called after the base resize so ClientRectangle already has the new size, keeping an
        ' aligned watermark attached to its corner or edge as the form grows or shrinks.
        SetDrawWatermarkLoaction()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        ' Font and title adjustments run only at run time, so the designer keeps showing the
        ' values set there.
        If Me.AutoSetFont AndAlso Not Me.DesignMode Then
            Me.SetControlFont(Me)
            Me.SetFormTitle()
        End If

        ' Only a borderless form that paints its own title needs a system menu added; bordered
        ' forms already have one.
        If Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None AndAlso Me.tbShowTitleOnForm Then
            If Not Me.IsDisposed Then
                ' -16 is GWL_STYLE: the current window style is read, WS_SYSMENU (&H80000) is ORed
                ' in and the result written back, giving the window the system menu that
                ' OnMouseClick later opens. The IsDisposed check keeps Handle from being touched
                ' on a form closed during Load.
                tbBaseGuiForm.SetWindowLong(New HandleRef(Me, Me.Handle), -16, CInt(tbBaseGuiForm.GetWindowLong(New HandleRef(Me, Me.Handle), -16) Or tbBaseGuiForm.WS_SYSMENU))
            End If
        End If
    End Sub

    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)
    End Sub


    'nIndex Index of the value to be retrieved. If this parameter is GWL_STYLE, returns the window styles.  WS_SYSMENU (&H80000 System menu box (includes the icon and the Close box)),
    '返回值If successful, the return value is the requested integer. If unsuccessful, the return value is 0. To get extended error information, call GetLastError.     
    Private Declare Function GetSystemMenu Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal bRevert As Boolean) As IntPtr
    ''' <summary>
    ''' Fills a Point with the cursor position in screen coordinates, which TrackPopupMenu expects,
    ''' unlike the client coordinates in MouseEventArgs.
    ''' </summary>
    Private Declare Function GetCursorPos Lib "user32.dll" (ByRef lpPoint As Point) As Boolean
    Private Declare Function TrackPopupMenu Lib "user32.dll" (ByVal hMenu As IntPtr, ByVal uFlags As UInt32, ByVal x As Integer, ByVal y As Integer, ByVal nReserved As Integer, ByVal hWnd As IntPtr, ByRef prcRect As Rectangle) As Integer
    Const TPM_LEFTBUTTON As UInt32 = &H0 '鼠标左键可触发菜单动作
    ''' <summary>
    ''' With TPM_RETURNCMD, TrackPopupMenu returns the chosen item's command ID instead of posting
    ''' it, and returns 0 when the menu is dismissed without a choice.
    ''' </summary>
    Const TPM_RETURNCMD As UInt32 = &H100
    Const WM_SYSCOMMAND As UInt32 = &H112
    Const WS_SYSMENU As UInt32 = &H80000

    Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseClick(e)
        ' Hit test on the 16×16 box at the title location where the icon is drawn; the bounds are
        ' exclusive, so with the title at (5,5) only X and Y from 6 to 20 trigger it. The test
        ' applies whenever the title is drawn, whether or not the icon is shown.
        If Me.tbShowTitleOnForm AndAlso e.X > m_TitleLocation.X AndAlso e.X < m_TitleLocation.X + 16 AndAlso e.Y > m_TitleLocation.Y AndAlso e.Y < m_TitleLocation.Y + 16 Then
            Dim MousePos As Point, WindowRect As Rectangle
            GetCursorPos(MousePos)
            ' bRevert False returns the window's own system menu handle, which includes the
            ' WS_SYSMENU entries enabled in OnLoad.
            Dim SystemMenu As IntPtr = GetSystemMenu(Me.Handle, False)
            Dim CommandCode As Integer = TrackPopupMenu(SystemMenu, TPM_RETURNCMD, MousePos.X, MousePos.Y, 0, Me.Handle, WindowRect)
            If CommandCode <> 0 Then
                ' The selected command, such as Move or Close, is sent back as WM_SYSCOMMAND so
                ' Windows carries it out as if it came from a normal caption menu.
                SendMessage(Me.Handle, WM_SYSCOMMAND, CommandCode, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' These declarations use the ANSI entry points; the window-long calls take a HandleRef so the
    ''' form stays alive while its handle is in use.
    ''' </summary>
    Private Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Private Declare Function GetWindowLong Lib "user32.dll" Alias "GetWindowLongA" (ByVal hWnd As HandleRef, ByVal nIndex As Integer) As Integer
    Private Declare Function SetWindowLong Lib "user32.dll" Alias "SetWindowLongA" (ByVal hWnd As HandleRef, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As IntPtr

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        MyBase.OnTextChanged(e)
        ' If the form does not draw its own title, nothing drawn here depends on Text, so no extra
        ' invalidation is needed.
        If Me.tbShowTitleOnForm Then
            ' Only the title strip, right of the icon when one is drawn, is invalidated, so a Text
            ' change redraws the title without repainting the whole skin.
            Me.Invalidate(New Rectangle(m_TitleLocation.X + If(Me.m_ShowIconOnForm AndAlso Me.Icon IsNot Nothing, 16, 0), m_TitleLocation.Y, Me.m_MostLeftButtonPosX, m_TitleLocation.Y + 25))
        End If
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim g As Graphics = e.Graphics
        '高质量插值   
        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        '高质量，低速度呈现   ,控制图形质量
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' The base background is painted first because every later layer draws over it. The order
        ' below sets the stacking, with the title ending on top.
        Me.OnPaintBackground(New PaintEventArgs(g, Me.ClientRectangle))

        '---绘制窗体背景--
        If Not Me.m_GuiBackground Is Nothing Then
            '9宫切割绘图
            GuiHelper.DrawImage(g, Me.ClientRectangle, Me.m_Split, Me.m_GuiBackground)
        End If

        '绘制 Titlemark
        If Me.m_ShowTitlemark Then
            If Not Me.m_GuiTitlemark Is Nothing Then
                ' The titlemark is drawn at its native pixel size at a fixed offset from the
                ' top-left, independent of form size.
                g.DrawImage(Me.m_GuiTitlemark, Me.m_GuiTitlemarkLocation.X, Me.m_GuiTitlemarkLocation.Y, Me.m_GuiTitlemark.Width, Me.m_GuiTitlemark.Height)
            End If
        End If

        If Me.m_ShowWatermark Then
            If Not Me.m_GuiWatermark Is Nothing Then
                ' Source and destination rectangles have the same size, so the watermark is copied
                ' 1:1 at the precomputed point with no stretching.
                g.DrawImage(Me.m_GuiWatermark, New Rectangle(Me.m_GuiWatermarkLocationDraw, Me.m_GuiWatermark.Size), New Rectangle(New Point(0, 0), Me.m_GuiWatermark.Size), GraphicsUnit.Pixel)
            End If
        End If

        '绘制Resize Icon
        If Me.CanResize Then
            ' The resize mark is drawn only when CanResize is True and an image is set.
            If Me.m_GuiResizemark IsNot Nothing Then
                ' Anchored one pixel in from the bottom-right of the whole form size
                ' (Width/Height, not the client area); for example, a 400×300 form with a 12×12
                ' mark gets a destination at (387, 287).
                Dim dest = New Rectangle(Me.Width - Me.m_GuiResizemark.Width - 1, Me.Height - Me.m_GuiResizemark.Height - 1, Me.m_GuiResizemark.Width, Me.m_GuiResizemark.Height)
                Dim source = New Rectangle(0, 0, Me.m_GuiResizemark.Width, Me.m_GuiResizemark.Height)
                g.DrawImage(Me.m_GuiResizemark, dest, source, GraphicsUnit.Pixel)
            End If
        End If

        If Me.tbShowTitleOnForm Then
            ' titleX starts at the title location and is pushed right past the icon when one is
            ' drawn, so the text never overlaps it.
            Dim titleX As Integer = Me.m_TitleLocation.X
            '绘制icon
            If Me.m_ShowIconOnForm AndAlso Me.Icon IsNot Nothing Then
                ' Icon.ToBitmap creates a new bitmap on each paint, and Using disposes it once it
                ' has been drawn.
                Using iconBitmap As Bitmap = Me.Icon.ToBitmap
                    g.DrawImage(iconBitmap, New Rectangle(titleX, m_TitleLocation.Y, 16, 16))
                End Using
                titleX = titleX + 16
            End If

            '----绘制Title-----'
            '下面这段代码保证了 Title 垂直居中 
            Dim textSize As SizeF = g.MeasureString(Me.Text, Me.tbTitleFont)
            Dim s = textSize.ToSize
            Using backBrush As New SolidBrush(tbTitleBackColor), foreBrush As New SolidBrush(tbTitleForeColor)
                ' The shadow is drawn first, one pixel right and down from the foreground text
                ' drawn next, giving a drop-shadow effect. The vertical offset centres the text in
                ' the 16-pixel icon band: a measured height of 12 puts the text at Y+2 and the
                ' shadow at Y+3.
                g.DrawString(Me.Text, Me.tbTitleFont, backBrush, titleX + 2, m_TitleLocation.Y + (16 - s.Height) / 2 + 1)
                g.DrawString(Me.Text, Me.tbTitleFont, foreBrush, titleX + 1, m_TitleLocation.Y + (16 - s.Height) / 2 + 0)
            End Using
        End If
    End Sub

    Private Sub SetControlFont(ByVal ctl As Control)
        Dim c As Control
        ' Recurses through every child container, but RichTextBox and ComboBox controls are
        ' skipped together with anything nested inside them.
        For Each c In ctl.Controls
            If TypeOf c Is RichTextBox OrElse TypeOf c Is ComboBox Then
                '文本框类型，不设置Font
            Else
                SetControlFont(c)
            End If
        Next

        Dim fontSize As Single = ctl.Font.Size
        If fontSize < 9 Then fontSize = 9
    End Sub

    Private Sub SetFormTitle()
        ' Runs from OnLoad only when AutoSetFont is on and not in design mode. Going through the
        ' property both replaces any designer-set title colour with white and triggers a repaint.
        Me.tbTitleForeColor = Color.White
    End Sub

End Class
End Namespace
