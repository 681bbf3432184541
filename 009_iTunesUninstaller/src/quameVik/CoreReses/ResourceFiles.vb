Imports quameVik.CoreReses.Properties
Namespace quameVik.CoreReses
    Public NotInheritable Class ResourceFiles
        ''' <summary>
        ''' get resource file image
        ''' </summary>
        ''' <param name="name">file name of image</param>
        ''' <returns>image file</returns>
        ''' <remarks></remarks>
        Public Shared Function GetResourceImage(ByVal name As String) As Image
            Try
                ' Reads the built-in resources directly, so images in the skin folder never
                ' replace these. A missing name gives Nothing, and a failed cast is swallowed and
                ' also gives Nothing.
                Dim obj As Object = Resources.ResourceManager.GetObject(name, Resources.Culture)
                Dim img As Image = CType(obj, Image)
                Return img
            Catch
            End Try

            Return Nothing
        End Function
        ''' <summary>
        ''' get resource file icon
        ''' </summary>
        ''' <param name="name">file name of icon</param>
        ''' <returns>icon file</returns>
        ''' <remarks></remarks>
        Public Shared Function GetResourceIcon(ByVal name As String) As Icon
            Try
                ' This follows the same lookup and failure rules as GetResourceImage, with Icon as
                ' the cast target.
                Dim Obj As Object = Resources.ResourceManager.GetObject(name, Resources.Culture)
                Dim icon As Icon = CType(Obj, Icon)
                Return icon
            Catch
            End Try

            Return Nothing
        End Function
    End Class
End Namespace
