''' <summary>
''' Shows download progress as a modal dialog. SetProgress moves the bar, and Cancel returns
''' DialogResult.Cancel, which the caller uses to stop the download.
''' </summary>
Public Class frmUpdating
    Inherits quameVik.Components.tbBaseGuiForm

#Region " Methods "
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        AddHandler btnCancel.Click, AddressOf btnCancelClicked
    End Sub

    Private Sub btnCancelClicked(sender As Object, e As EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Public Sub SetProgress(value As Integer)
        Me.prgDownload.Value = value
    End Sub
#End Region
End Class
