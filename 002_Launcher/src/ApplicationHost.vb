' Configures the Windows Forms application startup: Windows authentication, multiple instances
' allowed, visual styles, settings saved on exit, and shutdown once FlashProcForm closes.
Partial Friend Class ApplicationHost
   Inherits Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase

   Public Sub New()
      MyBase.New(Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
      IsSingleInstance = False
      EnableVisualStyles = True
      SaveMySettingsOnExit = True
      ShutDownStyle = Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
   End Sub

   Protected Overrides Sub OnCreateMainForm()
      ' Because of AfterMainFormCloses, closing this form ends the application.
      MainForm = My.Forms.FlashProcForm
   End Sub
End Class
