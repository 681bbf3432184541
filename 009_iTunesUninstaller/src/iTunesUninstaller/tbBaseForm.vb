' Serves as a base for borderless windows and builds on tbBase's mouse moving and resizing. On
' load it finds caption buttons by control name and wires their clicks to close, maximize/restore
' and minimize. It then runs the overridable hooks InitControls, SetInterface and BeforeFormShow
' before setting the maximized bounds and centering the form. The close, normal and minimize
' buttons are laid out inward from the top-right corner whenever the size or spacing changes.
' Closing goes through BeforeFormClose and the AllowFormClose flag, and OnFormClosed removes the
' button and language handlers that load added.
Imports System.ComponentModel

Namespace quameVik.Components
Public Class tbBaseForm
    Inherits tbBase

#Region "窗体的基础类，从此类派生的窗体无边框，可以控制大小、移动等"

    ''' <summary>
    ''' Found by name in AddButtonsAction; each one stays Nothing when the form has no direct child
    ''' of that name, and every use checks for that.
    ''' </summary>
    Private m_button_close As System.Windows.Forms.Control = Nothing
    Private m_button_normal As System.Windows.Forms.Control = Nothing
    Private m_button_minimize As System.Windows.Forms.Control = Nothing
    Private m_button_exit As System.Windows.Forms.Control = Nothing

    Private m_PressEscCanClose As Boolean = False
    <Description("窗体是否可以通过按 ESC 退出")>
    Public Property PressEscCanClose() As Boolean
        Get
            Return m_PressEscCanClose
        End Get
        Set(ByVal Value As Boolean)
            m_PressEscCanClose = Value
        End Set
    End Property

    ''' <summary>
    ''' When False, OnFormClosing cancels every close except one caused by Windows shutting down.
    ''' </summary>
    Private m_AllowFormClose As Boolean = True
    Public Property AllowFormClose() As Boolean
        Get
            Return m_AllowFormClose
        End Get
        Set(ByVal value As Boolean)
            m_AllowFormClose = value
        End Set
    End Property

    ''' <summary>
    ''' While True, OnFormClosing cancels closing in the same way as AllowFormClose being False.
    ''' </summary>
    Private m_OnControlsEnabled As Boolean = False
    Private m_InitCompleted As Boolean = False
    Private m_FilletRadius As Int32 = 0
    Private m_PosChanged As Boolean = False
    Private m_AutoSetFont As Boolean = True

    ''' <summary>
    ''' Distance of the rightmost button from the right edge (Width) and from the top (Height);
    ''' setting it lays the buttons out again at once.
    ''' </summary>
    Private m_ControlButtonPadding As New Size()
    <Description("最大化、最小化等控制按钮距离右上角的位置")>
    Public Property ControlButtonPadding As System.Drawing.Size
        Get
            Return m_ControlButtonPadding
        End Get
        Set
            m_ControlButtonPadding = Value
            ResizeControlButton()
        End Set
    End Property

    Private m_ControlButtonSpace As Int32 = 0
    <Description("最大化、最小化等控制按钮间的间隔大小")>
    Public Property ControlButtonSpace As Int32
        Get
            Return m_ControlButtonSpace
        End Get
        Set
            m_ControlButtonSpace = Value
            ResizeControlButton()
        End Set
    End Property

    <Description("窗体圆角度数，用于绘制圆角窗体")>
    Public Property FilletRadius As Int32
        Get
            Return m_FilletRadius
        End Get
        Set
            m_FilletRadius = Value
            SetWindowRgn()
        End Set
    End Property

    Public Property AutoSetFont As Boolean
        Get
            Return m_AutoSetFont
        End Get
        Set
            m_AutoSetFont = Value
        End Set
    End Property

    Public ReadOnly Property InitCompleted As Boolean
        Get
            Return m_InitCompleted
        End Get
    End Property


#End Region  ' "窗体的基础类，从此类派生的窗体无边框，可以控制大小、移动等"

    ''' <summary>
    ''' These properties are set before derived forms add controls. KeyPreview lets OnKeyDown see
    ''' Escape even when a child control has focus, and the paint styles make the form paint itself,
    ''' with background erasing done inside WM_PAINT.
    ''' </summary>
    Public Sub New()

        AutoScaleMode = Windows.Forms.AutoScaleMode.None
        ' 先设置其属性否则控件加入后可能被重新修改

        ' 先去掉标题栏
        KeyPreview = True '设置按键事件有效
        FormBorderStyle = Windows.Forms.FormBorderStyle.None
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint, True)
        UpdateStyles()

        ' 设置窗体的位置
        StartPosition = FormStartPosition.CenterScreen

    End Sub
    ''' <summary>
    ''' Hook order is buttons, InitControls, SetInterface, BeforeFormShow. Any exception is
    ''' traced, and InitCompleted then stays False.
    ''' </summary>
    Private Sub tbBaseForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            m_InitCompleted = False
            AddButtonsAction()
            InitControls()
            SetInterface()
            BeforeFormShow()
            If Not Me.IsDisposed Then
                ' For a borderless form, maximizing is limited to the working area. X is taken
                ' modulo the width of the screen at (0, 0): on a second monitor whose working area
                ' starts at 1920, next to a 1920-wide primary screen, X becomes 0.
                If FormBorderStyle = Windows.Forms.FormBorderStyle.None Then
                    Dim r As Rectangle = Screen.FromControl(Me).WorkingArea
                    Dim nTmpX As Int32 = r.X
                    r.X = nTmpX Mod Screen.GetBounds(New Point(0, 0)).Width
                    MaximizedBounds = r
                End If
            End If
            ' The buttons have been found by this point, so this is the first layout that places
            ' them.
            ResizeControlButton()
            If Not Disposing Then
                ' Only top-level forms at run time are centered, according to StartPosition;
                ' Activate then brings the form forward.
                If Not DesignMode AndAlso Parent Is Nothing Then
                    Select Case StartPosition
                        Case FormStartPosition.CenterParent
                            CenterToParent()
                        Case FormStartPosition.CenterScreen
                            CenterToScreen()
                    End Select
                End If
                Activate()
            End If
            m_InitCompleted = True
        Catch ex As Exception
            System.Diagnostics.Trace.WriteLine(ex.ToString())
        End Try
    End Sub
    Protected Overrides Sub OnFormClosed(ByVal e As System.Windows.Forms.FormClosedEventArgs)
        MyBase.OnFormClosed(e)
        Try
            ' A new delegate to the same method and instance matches the one added in
            ' AddButtonsAction, so RemoveHandler detaches it; btn_exit shares the close handler.
            ' Failures here are ignored.
            If m_button_close IsNot Nothing Then RemoveHandler m_button_close.Click, New EventHandler(AddressOf btn_close_Click)
            If m_button_normal IsNot Nothing Then RemoveHandler m_button_normal.Click, New EventHandler(AddressOf btn_normal_Click)
            If m_button_minimize IsNot Nothing Then RemoveHandler m_button_minimize.Click, New EventHandler(AddressOf btn_minimize_Click)
            If m_button_exit IsNot Nothing Then RemoveHandler m_button_exit.Click, New EventHandler(AddressOf btn_close_Click)
            If Language IsNot Nothing Then
                RemoveHandler Language.DisplayLanguageChanging, New LanguageInterface.DisplayLanguageChangingEventHandler(AddressOf DisplayLanguageChanging)
                RemoveHandler Language.DisplayLanguageChanged, New LanguageInterface.DisplayLanguageChangedEventHandler(AddressOf DisplayLanguageChanged)
            End If
        Catch
        End Try
    End Sub
    Protected Overrides Sub OnFormClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)
        MyBase.OnFormClosing(e)
        ' BeforeFormClose sees the current cancel value and can change it. Except during a Windows
        ' shutdown, the close is cancelled when the hook asks for it, when AllowFormClose is False
        ' or when m_OnControlsEnabled is True; a Cancel of True set earlier survives unless the
        ' hook clears it.
        Dim blnCancel As Boolean = e.Cancel
        BeforeFormClose(blnCancel)
        If e.CloseReason <> CloseReason.WindowsShutDown Then e.Cancel = If(m_OnControlsEnabled = True OrElse (AllowFormClose = False Or blnCancel = True), True, False)
    End Sub
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        If PressEscCanClose AndAlso e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
    ''' <summary>
    ''' Controls looks up direct children by Name, so buttons nested inside panels are not found;
    ''' btn_exit closes the form like btn_close but is not placed by ResizeControlButton.
    ''' </summary>
    Private Sub AddButtonsAction()
        m_button_close = Me.Controls("btn_close")
        m_button_normal = Me.Controls("btn_normal")
        m_button_minimize = Me.Controls("btn_minimize")
        m_button_exit = Me.Controls("btn_exit")

        If m_button_close IsNot Nothing Then AddHandler m_button_close.Click, New EventHandler(AddressOf btn_close_Click)
        If m_button_normal IsNot Nothing Then AddHandler m_button_normal.Click, New EventHandler(AddressOf btn_normal_Click)
        If m_button_minimize IsNot Nothing Then AddHandler m_button_minimize.Click, New EventHandler(AddressOf btn_minimize_Click)
        If m_button_exit IsNot Nothing Then AddHandler m_button_exit.Click, New EventHandler(AddressOf btn_close_Click)

    End Sub
    Private Sub btn_close_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub
    Private Sub btn_normal_Click(ByVal sender As Object, ByVal e As EventArgs)
        If Me.WindowState = FormWindowState.Normal Then
            Me.WindowState = FormWindowState.Maximized
        Else
            Me.WindowState = FormWindowState.Normal
        End If
    End Sub
    Private Sub btn_minimize_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' A modal dialog with an owner minimizes the owner instead of itself.
        If Me.Owner IsNot Nothing AndAlso Me.Modal = True Then
            Me.Owner.WindowState = FormWindowState.Minimized
        Else
            Me.WindowState = FormWindowState.Minimized
        End If
    End Sub
    ''' <summary>
    ''' Places close, normal and minimize from right to left at ControlButtonPadding.Height,
    ''' skipping any that are missing, and records the free X to their left. With Width 500, padding
    ''' (10, 4), spacing 2 and 30-pixel buttons, close goes at 460, normal at 428 and minimize at
    ''' 396, and m_MostLeftButtonPosX becomes 394.
    ''' </summary>
    Private Sub ResizeControlButton()

        Dim x As Int32 = Width
        x -= ControlButtonPadding.Width
        If m_button_close IsNot Nothing Then
            x -= m_button_close.Width
            m_button_close.Location = New Point(x, ControlButtonPadding.Height)
            x -= ControlButtonSpace
        End If
        If m_button_normal IsNot Nothing Then
            x -= m_button_normal.Width
            m_button_normal.Location = New Point(x, ControlButtonPadding.Height)
            x -= ControlButtonSpace
        End If
        If m_button_minimize IsNot Nothing Then
            x -= m_button_minimize.Width
            m_button_minimize.Location = New Point(x, ControlButtonPadding.Height)
            x -= ControlButtonSpace
        End If
        m_MostLeftButtonPosX = x

    End Sub
    ''' <summary>
    ''' Subscribes to the language events only if a derived form has assigned Language before this
    ''' runs; an override that does not call the base leaves them unsubscribed.
    ''' </summary>
    Protected Overridable Sub SetInterface()
        If Me.Language IsNot Nothing Then
            AddHandler Language.DisplayLanguageChanging, New LanguageInterface.DisplayLanguageChangingEventHandler(AddressOf DisplayLanguageChanging)
            AddHandler Language.DisplayLanguageChanged, New LanguageInterface.DisplayLanguageChangedEventHandler(AddressOf DisplayLanguageChanged)
        End If
    End Sub
    Protected Overridable Sub InitControls()
    End Sub
    Protected Overridable Sub BeforeFormShow()
    End Sub
    ''' <summary>
    ''' Setting the ByRef argument to True keeps the form open; OnFormClosing and DisposeResources
    ''' both call this hook.
    ''' </summary>
    Protected Overridable Sub BeforeFormClose(ByRef pblnCancelClose As Boolean)
    End Sub
    Public Overridable Function IsUseable() As Boolean

    End Function
    Protected Overridable Sub DisplayLanguageChanging(ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub
    Protected Overridable Sub DisplayLanguageChanged()
    End Sub
    ''' <summary>
    ''' Runs the close hook without closing the form, discarding its cancel request and any
    ''' exception.
    ''' </summary>
    Public Overridable Sub DisposeResources()
        Try
            BeforeFormClose(False)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The X just left of the leftmost placed button, less one spacing; derived forms can place
    ''' title content up to this point.
    ''' </summary>
    Protected m_MostLeftButtonPosX As Int32 = 0
    Protected Language As LanguageInterface = Nothing
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get

            Dim myCP As CreateParams = MyBase.CreateParams
            myCP.Style = myCP.Style Or &H20000 ' WS_MINIMIZEBOX
            Return myCP

        End Get
    End Property

    Private Sub SetWindowRgn()
    End Sub
    ''' <summary>
    ''' A left double-click in the top 90 pixels toggles between maximized and normal, but only on a
    ''' top-level, movable form that has a btn_normal control; a minimized form is left as it is.
    ''' </summary>
    Protected Overrides Sub OnMouseDoubleClick(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDoubleClick(e)
        If Me.Parent IsNot Nothing Then Exit Sub
        If CanbeMove = False Then Exit Sub
        If Not Me.Controls.ContainsKey("btn_normal") Then Exit Sub
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub

        Dim rect As New Rectangle(0, 0, Width, 90)
        With rect
            If .Contains(e.Location) Then
                If Me.WindowState = FormWindowState.Normal Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf Me.WindowState = FormWindowState.Maximized Then
                    Me.WindowState = FormWindowState.Normal
                End If
                Exit Sub
            End If
        End With

    End Sub
    ''' <summary>
    ''' Every size change, including maximize and restore, lays the buttons out again against the
    ''' new Width.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ResizeControlButton()
        SetWindowRgn()
    End Sub
End Class

End Namespace
