''' <summary>
''' The program's start: runs the application class, which shows its main form.
''' </summary>
Friend Module Program

    <STAThread()>
    Friend Sub Main(ByVal args As String())
        Call New MyApplication().Run(args)
    End Sub

End Module
