Namespace quameVik.CoreFoundation
    ''' <summary>
    ''' The program's display strings, read from Language.txt beside this assembly: one
    ''' "key=value" a line; lines that are empty, start with "#" or hold no "=" are skipped. Forms
    ''' hear of a change of display language through the two events.
    ''' </summary>
    Public Class LanguageInterface

        Public Event DisplayLanguageChanging(ByVal e As System.ComponentModel.CancelEventArgs)
        Public Event DisplayLanguageChanged()

        Private mStrings As New Dictionary(Of String, String)

        Public Sub New()
            Dim file As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(LanguageInterface).Assembly.Location), "Language.txt")
            If Not IO.File.Exists(file) Then Return
            For Each line As String In IO.File.ReadAllLines(file, System.Text.Encoding.UTF8)
                Dim pos As Integer = line.IndexOf("="c)
                If pos <= 0 OrElse line.StartsWith("#") Then Continue For
                mStrings(line.Substring(0, pos).Trim()) = line.Substring(pos + 1)
            Next
        End Sub

        ''' <summary>
        ''' The string of the key; a key the file lacks gives the key itself.
        ''' </summary>
        Public Function GetString(ByVal key As String) As String
            Dim value As String = Nothing
            If mStrings.TryGetValue(key, value) Then Return value
            Return key
        End Function
    End Class
End Namespace
