''' <summary>
''' The start of the ApplicationShell program (ApplicationShell.exe's Main), in a domain of its own so that its message
''' loop is the only one, as in the program.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartShowsTheTrayFormAndItsMainWindowAndClosingTheTrayFormEndsTheProgram()
        Dim domain As AppDomain = AppDomain.CreateDomain("ApplicationShell", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            domain.DoCallBack(AddressOf RunProgram)
            Assert.Equal("shown ended", domain.GetData("result"))
        Finally
            AppDomain.Unload(domain)
        End Try
    End Sub

    Private Shared Sub RunProgram()
        Dim result As String = ""
        ' Once started: the tray form (the main form) has hidden itself and opened the main window.
        Dim afterStart As New System.Windows.Forms.Timer With {.Interval = 500}
        AddHandler afterStart.Tick, Sub()
                                        Dim tray As FlashProcForm = Application.OpenForms.OfType(Of FlashProcForm)().SingleOrDefault()
                                        If tray Is Nothing OrElse MainForm.Instance Is Nothing Then Return
                                        afterStart.Stop()
                                        If Not tray.Visible AndAlso MainForm.Instance.Visible Then result = "shown"
                                        tray.Close()
                                    End Sub
        afterStart.Start()
        ' Ends the run if closing the tray form does not.
        Dim stopRun As New System.Windows.Forms.Timer With {.Interval = 20000}
        AddHandler stopRun.Tick, Sub()
                                     result &= " still running"
                                     Application.Exit()
                                 End Sub
        stopRun.Start()
        GetType(FlashProcForm).Assembly.EntryPoint.Invoke(Nothing, New Object() {New String() {}})
        AppDomain.CurrentDomain.SetData("result", result & " ended")
    End Sub

End Class
