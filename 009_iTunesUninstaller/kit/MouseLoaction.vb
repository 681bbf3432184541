Namespace quameVik.Components
    ''' <summary>
    ''' Where the mouse is on a borderless form: an edge or corner of the resize band, the move area
    ''' (Center), or nowhere (None).
    ''' </summary>
    Public Enum MouseLoaction
        None
        Center
        TopLeft
        Top
        TopRight
        Left
        Right
        BottomLeft
        Bottom
        BottomRight
    End Enum

End Namespace
