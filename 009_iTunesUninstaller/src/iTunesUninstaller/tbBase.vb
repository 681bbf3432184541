' Gives a borderless Windows Forms window mouse-driven moving and edge resizing, and passes
' application activation on to derived forms. On a borderless form, WmNcHitTest answers
' WM_NCHITTEST so that the system drags the window from its interior, while the edge bands stay
' client area. SetMouseState sorts a client point into an edge, corner or centre zone and sets the
' cursor and the pending action. ResizeForm turns each mouse step into a change of the outline
' rectangle, limited by CheckScreenPosition, and OnMouseUp commits that outline to Location and
' Size. These methods share the mouse fields, and OnMouseUp and OnMouseLeave reset them to None.
Imports System.ComponentModel

Namespace quameVik.Components
Partial Public Class tbBase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checked by OnMouseDown, SetMouseState and WmNcHitTest; when False, a left press records no
    ''' drag point and hit testing reports the whole window as client area.
    ''' </summary>
    Protected m_CanBeMove As Boolean = True
    ''' <summary>窗体在无边框的样式时，是否可以通过鼠标移动</summary>
    <Description("窗体在无边框的样式时，是否可以通过鼠标移动")>
    Public Overridable Property CanbeMove() As Boolean
        Get
            Return Me.m_CanBeMove
        End Get
        Set(ByVal Value As Boolean)
            Me.m_CanBeMove = Value
        End Set
    End Property

    ''' <summary>
    ''' OnMouseDown records no drag start unless m_CanBeMove is also True, so resizing depends on
    ''' both flags.
    ''' </summary>
    Protected m_CanResize As Boolean = False
    ''' <summary>窗体在无边框的样式时，是否可以通过鼠标缩放</summary>
    Public Overridable Property CanResize() As Boolean
        Get
            Return Me.m_CanResize
        End Get
        Set(ByVal Value As Boolean)
            Me.m_CanResize = Value
        End Set
    End Property

    ''' <summary>
    ''' Width and height in pixels of the edge bands that count as resize zones; with Width 400, an
    ''' X below 6 or above 394 lies on a vertical edge.
    ''' </summary>
    Protected mDiffW As Int32 = 6
    Protected mDiffH As Int32 = 5

    ''' <summary>
    ''' Set by WmNcActive from the message WParam: True only when that value is 1.
    ''' </summary>
    Private m_Active As Boolean = False


    ''' <summary>
    ''' Last mouse point in client coordinates; OnMouseDown sets it and ResizeForm moves it after
    ''' each step, so each difference is measured from the previous step rather than from the press.
    ''' </summary>
    Private m_MousePoint As New Point
    Private m_MouseDown As Boolean = False
    ''' <summary>
    ''' The pending drag (move or resize) and the zone it started in; SetMouseState sets them and
    ''' they return to None on mouse-up or when the mouse leaves.
    ''' </summary>
    Private m_MouseAction As MouseAction = MouseAction.None
    Private m_MouseLocation As MouseLoaction = MouseLoaction.None

    ''' <summary>
    ''' Outline of the window during a drag, in the same coordinates as Location; Rectangle.Empty
    ''' means no outline is drawn, so OnMouseUp has nothing to erase or apply.
    ''' </summary>
    Private m_FormRect As Rectangle = Rectangle.Empty
    Private mScreenRect As Rectangle = Rectangle.Empty


    ''' <summary>
    ''' Raised by OnMouseUp only after a resize outline has been applied, not after a plain move.
    ''' </summary>
    Public Event UserResizeFormEvent As EventHandler
    ''' <summary>
    ''' Called for each WM_ACTIVATEAPP that reaches WndProc; it does nothing here, so derived forms
    ''' override it to react when the application gains or loses activation.
    ''' </summary>
    Protected Overridable Sub OnActiveApp()
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Only the left button on a movable form starts a drag, and the press point becomes the
        ' reference for later mouse steps.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If Not Me.m_CanBeMove Then Exit Sub
            Me.m_MouseDown = True
            Me.m_MousePoint = e.Location
        End If
    End Sub
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)

        m_MouseDown = False
        ' Drawing the same reversible frame a second time inverts the pixels back, which removes
        ' the dashed outline before the window is moved onto it.
        If Not m_FormRect.IsEmpty Then
            ControlPaint.DrawReversibleFrame(m_FormRect, ControlPaint.ContrastControlDark, FrameStyle.Dashed)
            If Me.m_MouseAction = MouseAction.FormMove Then
                Location = m_FormRect.Location
            ElseIf Me.m_MouseAction = MouseAction.FormResize Then
                Location = m_FormRect.Location
                Size = m_FormRect.Size
                ' Location is set together with Size because dragging a top or left edge moves the
                ' origin as well as changing the size.
                RaiseEvent UserResizeFormEvent(Me, New EventArgs())
            End If
            m_FormRect = Rectangle.Empty
        End If
        ' The reset runs even when no outline was drawn, so the next drag starts again from
        ' SetMouseState.
        m_MouseAction = MouseAction.None
        m_MouseLocation = MouseLoaction.None

        Cursor = Cursors.Default

    End Sub
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        ' Leaving the form cancels the pending action and the cursor, but leaves m_FormRect and
        ' m_MouseDown unchanged.
        If m_MouseAction <> MouseAction.None Then
            m_MouseAction = MouseAction.None
            m_MouseLocation = MouseLoaction.None
            Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Clamps a client point so that a resize cannot make the window smaller than 800 by 600, or
    ''' than the working area in any dimension where that is smaller. For Left with Width 1000,
    ''' pos.X is 200, so a drag to X 300 is held at 200 and the width stays 800. For Right, the
    ''' point may not go left of X 800.
    ''' </summary>
    Private Function CheckScreenPosition(ByVal oldPos As Point) As Point
        Dim mrect As New Rectangle
        Dim pos As Point = Point.Empty
        Dim newpos As New Point(oldPos.X, oldPos.Y)
        mrect.X = 0
        mrect.Y = 0
        mrect.Width = 800
        mrect.Height = 600
        ' The minimum shrinks to the working area in each dimension smaller than 800 by 600; a
        ' 1024 by 500 working area gives a minimum of 800 by 500.
        If My.Computer.Screen.WorkingArea.Size.Width < mrect.Width Then
            If My.Computer.Screen.WorkingArea.Height < mrect.Height Then
                mrect.Width = My.Computer.Screen.WorkingArea.Size.Width
                mrect.Height = My.Computer.Screen.WorkingArea.Size.Height
            Else
                mrect.Width = My.Computer.Screen.WorkingArea.Size.Width
            End If
        ElseIf My.Computer.Screen.WorkingArea.Height < mrect.Height Then
            mrect.Width = mrect.Width
            mrect.Height = My.Computer.Screen.WorkingArea.Height
        End If

        ' Top and left edges get an upper bound (Width or Height minus the minimum) on how far
        ' inward the point may move; right and bottom edges get a lower bound equal to the
        ' minimum.
        Select Case m_MouseLocation
            Case MouseLoaction.TopLeft
                pos.X = Width - mrect.Width
                pos.Y = Height - mrect.Height
                If newpos.X > pos.X Then
                    newpos.X = pos.X
                End If
                If newpos.Y > pos.Y Then
                    newpos.Y = pos.Y
                End If
            Case MouseLoaction.Top
                pos.Y = Height - mrect.Height
                If newpos.Y > pos.Y Then
                    newpos.Y = pos.Y
                End If
            Case MouseLoaction.TopRight
                pos.X = mrect.Width
                pos.Y = Height - mrect.Height
                If newpos.X < pos.X Then
                    newpos.X = pos.X
                End If
                If newpos.Y > pos.Y Then
                    newpos.Y = pos.Y
                End If
            Case MouseLoaction.Left
                pos.X = Width - mrect.Width
                If newpos.X > pos.X Then
                    newpos.X = pos.X
                End If
            Case MouseLoaction.Right
                pos.X = mrect.Width
                If newpos.X < pos.X Then
                    newpos.X = pos.X
                End If
            Case MouseLoaction.BottomLeft
                pos.X = Width - mrect.Width
                pos.Y = mrect.Height
                If newpos.X > pos.X Then
                    newpos.X = pos.X
                End If
                If newpos.Y < pos.Y Then
                    newpos.Y = pos.Y
                End If
            Case MouseLoaction.Bottom
                pos.Y = mrect.Height
                If newpos.Y < pos.Y Then
                    newpos.Y = pos.Y
                End If
            Case MouseLoaction.BottomRight
                pos.X = mrect.Width
                pos.Y = mrect.Height
                If newpos.X < pos.X Then
                    newpos.X = pos.X
                End If
                If newpos.Y < pos.Y Then
                    newpos.Y = pos.Y
                End If
        End Select

        Return newpos
    End Function
    ''' <summary>
    ''' Applies one mouse step to m_FormRect: top and left edges move the origin and change the size
    ''' by the opposite amount, while right and bottom edges only change the size. With m_MousePoint
    ''' at (5, 100) on the Left edge and a clamped point of (-20, 100), diffX is -25, so X falls by
    ''' 25 and Width grows by 25.
    ''' </summary>
    Private Sub ResizeForm(ByVal pos As Point)
        pos = CheckScreenPosition(pos)
        Dim diffX As Integer = pos.X - m_MousePoint.X
        Dim diffY As Integer = pos.Y - m_MousePoint.Y
        Select Case m_MouseLocation
            Case MouseLoaction.TopLeft
                m_FormRect.X += diffX
                m_FormRect.Y += diffY
                m_FormRect.Width -= diffX
                m_FormRect.Height -= diffY
            Case MouseLoaction.Top
                m_FormRect.Y += (diffY)
                m_FormRect.Height -= (diffY)
            Case MouseLoaction.TopRight
                m_FormRect.Y += (diffY)
                m_FormRect.Width += (diffX)
                m_FormRect.Height -= (diffY)
            Case MouseLoaction.Left
                m_FormRect.X += (diffX)
                m_FormRect.Width -= (diffX)
            Case MouseLoaction.Right
                m_FormRect.Width += (diffX)
            Case MouseLoaction.BottomLeft
                m_FormRect.X += (diffX)
                m_FormRect.Width -= (diffX)
                m_FormRect.Height += (diffY)
            Case MouseLoaction.Bottom
                m_FormRect.Height += (diffY)
            Case MouseLoaction.BottomRight
                m_FormRect.Width += (diffX)
                m_FormRect.Height += (diffY)
        End Select
        ' The clamped point is stored rather than the raw one, so the next step's difference
        ' starts where this one was limited.
        m_MousePoint = pos
        m_FormRect = CheckScreenRectOnResize(m_FormRect)
    End Sub

    ' 设置鼠标的状态
    Private Sub SetMouseState(ByVal pos As Point)
        ' Without resizing, the whole form is a move zone if it is movable. Otherwise the edge
        ' bands pick a corner or edge: with Width 400 and Height 300, (397, 2) is TopRight and
        ' (200, 298) is Bottom. The interior becomes a move zone only on a movable form; on any
        ' other form the previous zone stays.
        If m_CanResize = False Then
            If m_CanBeMove = True Then
                Cursor = Cursors.Hand
                m_MouseLocation = MouseLoaction.Center
                m_MouseAction = MouseAction.FormMove
            End If
            Exit Sub
        End If
        If (pos.X < mDiffW) Then
            If (pos.Y < mDiffH) Then
                Cursor = Cursors.SizeNWSE
                m_MouseLocation = MouseLoaction.TopLeft
                m_MouseAction = MouseAction.FormResize
            ElseIf (pos.Y > Me.Height - mDiffH) Then
                Cursor = Cursors.SizeNESW
                m_MouseLocation = MouseLoaction.BottomLeft
                m_MouseAction = MouseAction.FormResize
            Else
                Cursor = Cursors.SizeWE
                m_MouseLocation = MouseLoaction.Left
                m_MouseAction = MouseAction.FormResize
            End If
        ElseIf (pos.X > Me.Width - mDiffW) Then
            If (pos.Y < mDiffH) Then
                Cursor = Cursors.SizeNESW
                m_MouseLocation = MouseLoaction.TopRight
                m_MouseAction = MouseAction.FormResize
            ElseIf (pos.Y > Me.Height - mDiffH) Then
                Cursor = Cursors.SizeNWSE
                m_MouseLocation = MouseLoaction.BottomRight
                m_MouseAction = MouseAction.FormResize
            Else
                Cursor = Cursors.SizeWE
                m_MouseLocation = MouseLoaction.Right
                m_MouseAction = MouseAction.FormResize
            End If
        Else
            If (pos.Y < mDiffH) Then
                Cursor = Cursors.SizeNS
                m_MouseLocation = MouseLoaction.Top
                m_MouseAction = MouseAction.FormResize
            ElseIf (pos.Y > Me.Height - mDiffH) Then
                Cursor = Cursors.SizeNS
                m_MouseLocation = MouseLoaction.Bottom
                m_MouseAction = MouseAction.FormResize
            Else
                If m_CanBeMove = True Then
                    Cursor = Cursors.Default
                    m_MouseLocation = MouseLoaction.Center
                    m_MouseAction = MouseAction.FormMove
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Borderless forms get custom hit testing and bordered ones keep the default. Non-client
    ''' double-clicks reach the base handler only when resizing is allowed, so a form that cannot be
    ''' resized does not maximize or restore from them.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        Select Case m.Msg
            Case &H84 ' WM_NCHITTEST
                If (FormBorderStyle = Windows.Forms.FormBorderStyle.None) Then
                    WmNcHitTest(m)
                Else
                    MyBase.WndProc(m)
                End If
            Case &HA3 ' WM_NCLBUTTONDBLCLK
                If CanResize Then MyBase.WndProc(m)
            Case &H1C ' WM_ACTIVATEAPP
                MyBase.WndProc(m)
                ' Activation is passed to each open tbBase form that has a parent and then to this
                ' form; any exception from a handler ends the notification silently.
                Try
                    For Each frmDeal As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
                        If frmDeal.Parent Is Nothing Then Continue For
                        If TypeOf frmDeal Is tbBase Then
                            DirectCast(frmDeal, tbBase).OnActiveApp()
                        End If
                    Next
                    OnActiveApp()
                Catch ex As Exception
                End Try
            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub
    ''' <summary>
    ''' The LParam packs the screen point into its low and high words; on a screen whose bounds
    ''' start left of or above zero, Cursor.Position is used instead. A result of 1 (HTCLIENT) keeps
    ''' the point as client area, and 2 (HTCAPTION) lets the system drag the window like a title
    ''' bar. A form that cannot move is all client area, as are the edge bands of a resizable form;
    ''' the rest of a movable form drags.
    ''' </summary>
    Private Sub WmNcHitTest(ByRef m As Message)
        Dim ptValue As Integer
        Dim pt As Point
        Dim scBounds As Rectangle
        ptValue = CInt(GetIntPtrValue(m.LParam))
        pt = New Point(CInt(NativeMethods.GetLOWORD(ptValue)), CInt(NativeMethods.GetHIWORD(ptValue)))
        scBounds = Screen.FromControl(Me).Bounds
        If (scBounds.X < 0) OrElse (scBounds.Y < 0) Then
            pt = Cursor.Position
        End If
        pt = Me.PointToClient(pt)

        If m_CanBeMove Then
            If Me.m_CanResize Then
                If pt.X < mDiffW OrElse pt.X > Me.Width - mDiffW OrElse pt.Y < mDiffH OrElse pt.Y > Me.Height - mDiffH Then
                    m.Result = CType(1, IntPtr)
                    Exit Sub
                End If
            End If
            m.Result = CType(2, IntPtr)
        Else
            m.Result = CType(1, IntPtr)
        End If
    End Sub

    Private Sub WmNcActive(ByRef m As Message)
        If GetIntPtrValue(m.WParam) = 1 Then
            Me.m_Active = True
        Else
            Me.m_Active = False
        End If
        m.Result = NativeMethods.True
    End Sub

    ''' <summary>
    ''' Reads the pointer as 64-bit in a 64-bit process and as 32-bit otherwise.
    ''' </summary>
    Public Function GetIntPtrValue(ByVal hSrc As IntPtr) As Int64
        If IsX64() Then Return hSrc.ToInt64() Else Return hSrc.ToInt32()
    End Function
    ''' <summary>
    ''' True when IntPtr takes 8 bytes, that is, in a 64-bit process.
    ''' </summary>
    Public Function IsX64() As Boolean
        Dim blnValue As Boolean = False
        If Runtime.InteropServices.Marshal.SizeOf(GetType(IntPtr)) = 8 Then blnValue = True
        Return blnValue
    End Function

End Class
End Namespace
