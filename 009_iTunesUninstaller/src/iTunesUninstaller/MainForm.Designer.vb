Namespace iTunesUninstaller
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits tbBaseGuiForm

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.btn_close = New tbButton()
        Me.btn_minimize = New tbButton()
        Me.SuspendLayout()
        '
        'btn_close
        '
        Me.btn_close.Name = "btn_close"
        Me.btn_close.tbBackgroundImage = Global.quameVik.CoreReses.Properties.Resources.btn_close
        Me.btn_close.tbBackgroundImageState = ImageState.FourState
        Me.btn_close.tbAutoSize = True
        '
        'btn_minimize
        '
        Me.btn_minimize.Name = "btn_minimize"
        Me.btn_minimize.tbBackgroundImage = Global.quameVik.CoreReses.Properties.Resources.btn_4_white
        Me.btn_minimize.tbBackgroundImageState = ImageState.FourState
        Me.btn_minimize.tbAutoSize = True
        '
        'MainForm
        '
        Me.ClientSize = New System.Drawing.Size(480, 320)
        Me.Controls.Add(Me.btn_minimize)
        Me.Controls.Add(Me.btn_close)
        Me.Name = "MainForm"
        Me.Text = "iTunesUninstaller"
        Me.Icon = Global.quameVik.CoreReses.Properties.Resources.quameVik
        Me.tbGuiBackground = Global.quameVik.CoreReses.Properties.Resources.frm_bg_blank
        Me.tbShowTitleOnForm = True
        Me.tbShowIconOnForm = True
        Me.tbTitleFont = New System.Drawing.Font("Arial", 9.0!)
        Me.tbTitleLocation = New System.Drawing.Point(8, 8)
        Me.tbTitleBackColor = System.Drawing.Color.DimGray
        Me.ControlButtonPadding = New System.Drawing.Size(6, 6)
        Me.ControlButtonSpace = 2
        Me.PressEscCanClose = True
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btn_close As tbButton
    Friend WithEvents btn_minimize As tbButton
End Class
End Namespace
