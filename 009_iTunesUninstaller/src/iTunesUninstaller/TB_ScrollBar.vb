' Win32 scroll request codes and bar selectors; SB_HORZ and SB_VERT reuse 0 and 1.
Option Strict On
Option Explicit On

Namespace quameVik.Components
    Public Enum TB_ScrollBar
        SB_LINEUP = 0
        SB_LINEDOWN = 1
        SB_PAGEUP = 2
        SB_PAGEDOWN = 3
        SB_THUMBPOSITION = 4
        SB_HORZ = 0
        SB_VERT = 1
    End Enum
End Namespace
