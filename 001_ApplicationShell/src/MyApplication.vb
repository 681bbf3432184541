Option Strict On
Option Explicit On

Partial Friend Class MyApplication
	Inherits Global.Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase

	''' <summary>
	''' Returning True lets startup continue to main form creation; returning False would end the
	''' application before any form appears.
	''' </summary>
	Protected Overrides Function OnStartup(ByVal e As Global.Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) As Boolean
		Return True
	End Function

	''' <summary>
	''' Left empty, so any later launch that reaches this override does nothing.
	''' </summary>
	Protected Overrides Sub OnStartupNextInstance(ByVal e As Global.Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs)
	End Sub

	<Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
	Protected Overrides Sub OnCreateMainForm()
		' Uses the My.Forms default instance of FlashProcForm as the main form.
		Me.MainForm = My.Forms.FlashProcForm
	End Sub
End Class
