Namespace iTunesUninstaller
    ''' <summary>
    ''' The program's main window: a skinned borderless form whose close and minimize buttons its base
    ''' wires by name. Esc closes it.
    ''' </summary>
    Public Class MainForm

    End Class
End Namespace
