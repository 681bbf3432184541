Namespace quameVik.Components
    ''' <summary>
    ''' all state enum , 
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum ImageState
        ''' <summary>
        ''' Values start at 1, so a default ImageState (0) matches no member.
        ''' </summary>
        OneState = 1
        TwoState = 2
        ThreeState = 3
        FourState = 4
        FiveState = 5
        SixState = 6
        SevenState = 7
        EightState = 8
        ' The newer designers' names, by the count of slices of the image strip: a strip of one
        ' image (NoneState, OneUp), of three (ThreeUp, Leave) or of four (FourUp, Down).
        NoneState = 1
        OneUp = 1
        ThreeUp = 3
        Leave = 3
        FourUp = 4
        Down = 4
    End Enum

End Namespace
