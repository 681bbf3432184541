''' <summary>
''' Asks for a yes/no confirmation. Yes returns DialogResult.OK, while No and the close button both
''' return Cancel, so callers treat a dismissed window as a refusal.
''' </summary>
Public Class frmExit

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        AddHandler btnYes.Click, AddressOf btnYesClicked
        AddHandler btnNo.Click, AddressOf btnNoClicked
        AddHandler btnCloseForm.Click, AddressOf btnNoClicked
    End Sub

    Private Sub btnNoClicked(sender As Object, e As EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnYesClicked(sender As Object, e As EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
