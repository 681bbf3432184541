Namespace quameVik.Components
    ''' <summary>
    ''' The kit's picture box: a PictureBox under the kit's name.
    ''' </summary>
    Public Class tbPictureBox
        Inherits PictureBox
    End Class
End Namespace
