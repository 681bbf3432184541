Namespace quameVik.Components
Partial Public Structure tbSplitStructure

    ''' <summary>
    ''' The margins of "WidthLeft,HeightTop,WidthRight,HeightBottom", such as "10,50,10,33"; text
    ''' that is not four whole numbers gives no margins.
    ''' </summary>
    Public Shared Function FromString(ByVal value As String) As tbSplitStructure
        Dim parts() As String = If(value, String.Empty).Split(","c)
        Dim n(3) As Integer
        If parts.Length <> 4 Then Return New tbSplitStructure()
        For i As Integer = 0 To 3
            If Not Integer.TryParse(parts(i).Trim(), n(i)) Then Return New tbSplitStructure()
        Next
        Return New tbSplitStructure(n(0), n(1), n(2), n(3))
    End Function

End Structure
End Namespace
