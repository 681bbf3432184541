' Six corner and edge-centre placements for a form, plus None.
Namespace quameVik.Components
    Public Enum FormDock
        TopLeft = 0
        TopCenter = 1
        TopRight = 2
        BottomLeft = 3
        BottomCenter = 4
        BottomRight = 5
        None = 6
    End Enum

End Namespace
