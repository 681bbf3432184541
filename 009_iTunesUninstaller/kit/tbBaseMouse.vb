Namespace quameVik.Components
Partial Public Class tbBase

    ''' <summary>
    ''' With no button down, the point sets the cursor and the pending action (SetMouseState). While
    ''' a drag runs, the dashed outline follows the mouse: the first step starts it at Bounds, each
    ''' later step erases the last outline, moves or resizes the rectangle and draws it again.
    ''' OnMouseUp applies it.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        If Not m_MouseDown Then
            SetMouseState(e.Location)
            Exit Sub
        End If
        If m_MouseAction <> MouseAction.FormMove AndAlso m_MouseAction <> MouseAction.FormResize Then Exit Sub

        If m_FormRect.IsEmpty Then
            m_FormRect = Bounds
            mScreenRect = Screen.FromControl(Me).WorkingArea
        Else
            ControlPaint.DrawReversibleFrame(m_FormRect, ControlPaint.ContrastControlDark, FrameStyle.Dashed)
        End If

        If m_MouseAction = MouseAction.FormMove Then
            m_FormRect.Offset(e.X - m_MousePoint.X, e.Y - m_MousePoint.Y)
            m_MousePoint = e.Location
        Else
            ResizeForm(e.Location)
        End If
        ControlPaint.DrawReversibleFrame(m_FormRect, ControlPaint.ContrastControlDark, FrameStyle.Dashed)
    End Sub

    ''' <summary>
    ''' Keeps a resized rectangle inside the working area of the screen the drag started on.
    ''' </summary>
    Private Function CheckScreenRectOnResize(ByVal rect As Rectangle) As Rectangle
        If mScreenRect.IsEmpty Then Return rect
        Return Rectangle.Intersect(rect, mScreenRect)
    End Function

End Class
End Namespace
