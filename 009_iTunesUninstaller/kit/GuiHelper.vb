Imports System.Drawing.Drawing2D

Namespace quameVik.Components
    ''' <summary>
    ''' Drawing helpers of the skinned forms and buttons.
    ''' </summary>
    Public NotInheritable Class GuiHelper

        ''' <summary>
        ''' The TextRenderer flags that place text by the alignment (left and top need none).
        ''' </summary>
        Public Shared Function GetAlignmentFlags(ByVal align As ContentAlignment) As TextFormatFlags
            Dim flags As TextFormatFlags = TextFormatFlags.Default
            Select Case align
                Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                    flags = flags Or TextFormatFlags.HorizontalCenter
                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                    flags = flags Or TextFormatFlags.Right
            End Select
            Select Case align
                Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight
                    flags = flags Or TextFormatFlags.VerticalCenter
                Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                    flags = flags Or TextFormatFlags.Bottom
            End Select
            Return flags
        End Function

        ''' <summary>
        ''' Where an image of imgSize goes in rect for the alignment. location is the distance from the
        ''' aligned side(s), or the shift from the centre: a 20x10 image at BottomRight, location (5,5),
        ''' in (0,0,300,200) goes to (275,185).
        ''' </summary>
        Public Shared Function CalculateImageLoaction(ByVal rect As Rectangle, ByVal location As Point, ByVal imgSize As Size, ByVal align As ContentAlignment) As Point
            Dim x As Integer = rect.X + location.X
            Dim y As Integer = rect.Y + location.Y
            Select Case align
                Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                    x = rect.X + (rect.Width - imgSize.Width) \ 2 + location.X
                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                    x = rect.Right - imgSize.Width - location.X
            End Select
            Select Case align
                Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight
                    y = rect.Y + (rect.Height - imgSize.Height) \ 2 + location.Y
                Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                    y = rect.Bottom - imgSize.Height - location.Y
            End Select
            Return New Point(x, y)
        End Function

        ''' <summary>
        ''' Nine-slice draw of the whole image into rect.
        ''' </summary>
        Public Shared Sub DrawImage(ByVal g As Graphics, ByVal rect As Rectangle, ByVal split As tbSplitStructure, ByVal img As Image)
            DrawImage(g, rect, split, img, New Rectangle(0, 0, img.Width, img.Height))
        End Sub

        ''' <summary>
        ''' Nine-slice draw of the part src of the image into rect: the corners keep their size, the
        ''' edges stretch along their side, the middle stretches both ways. Zero margins stretch src
        ''' over all of rect.
        ''' </summary>
        Public Shared Sub DrawImage(ByVal g As Graphics, ByVal rect As Rectangle, ByVal split As tbSplitStructure, ByVal img As Image, ByVal src As Rectangle)
            Dim srcX As Integer() = {src.Left, src.Left + split.WidthLeft, src.Right - split.WidthRight, src.Right}
            Dim srcY As Integer() = {src.Top, src.Top + split.HeightTop, src.Bottom - split.HeightBottom, src.Bottom}
            Dim dstX As Integer() = {rect.Left, rect.Left + split.WidthLeft, rect.Right - split.WidthRight, rect.Right}
            Dim dstY As Integer() = {rect.Top, rect.Top + split.HeightTop, rect.Bottom - split.HeightBottom, rect.Bottom}
            ' Each part is filled as a scaled texture: drawing a part of an image straight would
            ' blend in the pixels around it at its edges.
            Dim bmp As Bitmap = TryCast(img, Bitmap)
            If bmp Is Nothing Then bmp = New Bitmap(img)
            For row As Integer = 0 To 2
                For col As Integer = 0 To 2
                    Dim dest As New Rectangle(dstX(col), dstY(row), dstX(col + 1) - dstX(col), dstY(row + 1) - dstY(row))
                    Dim part As New Rectangle(srcX(col), srcY(row), srcX(col + 1) - srcX(col), srcY(row + 1) - srcY(row))
                    If dest.Width <= 0 OrElse dest.Height <= 0 OrElse part.Width <= 0 OrElse part.Height <= 0 Then Continue For
                    Using piece As Bitmap = bmp.Clone(part, bmp.PixelFormat), brush As New TextureBrush(piece, WrapMode.TileFlipXY)
                        brush.TranslateTransform(dest.X, dest.Y)
                        brush.ScaleTransform(CSng(dest.Width / part.Width), CSng(dest.Height / part.Height))
                        g.FillRectangle(brush, dest)
                    End Using
                Next
            Next
            If bmp IsNot img Then bmp.Dispose()
        End Sub
    End Class
End Namespace
