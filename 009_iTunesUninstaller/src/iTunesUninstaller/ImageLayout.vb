' Whether an image strip's slices run horizontally or vertically.
Namespace quameVik.Components
    Public Enum ImageLayout
        Horizontal = 0
        Vertical = 1
    End Enum

End Namespace
