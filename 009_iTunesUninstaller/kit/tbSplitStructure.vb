Namespace quameVik.Components
    ''' <summary>
    ''' Nine-slice margins of a skin image, in pixels: the left and right columns and the top and
    ''' bottom rows keep their size; the middle stretches.
    ''' </summary>
    Public Structure tbSplitStructure
        Public WidthLeft As Integer
        Public HeightTop As Integer
        Public WidthRight As Integer
        Public HeightBottom As Integer

        Public Sub New(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer)
            WidthLeft = left
            HeightTop = top
            WidthRight = right
            HeightBottom = bottom
        End Sub

        ''' <summary>"WidthLeft,HeightTop,WidthRight,HeightBottom", such as "10,50,10,33".</summary>
        Public Function GetString() As String
            Return String.Format("{0},{1},{2},{3}", WidthLeft, HeightTop, WidthRight, HeightBottom)
        End Function
    End Structure
End Namespace
