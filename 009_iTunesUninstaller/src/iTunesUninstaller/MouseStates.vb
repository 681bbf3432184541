' Mouse interaction states for a control, plus a Disabled state.
Namespace quameVik.Components
    Public Enum MouseStates
        MouseLeave = 0
        MouseHover = 1
        MouseDown = 2
        MouseMove = 3
        MouseEnter = 4
        MouseUp = 5
        Disabled = 6
    End Enum

End Namespace
