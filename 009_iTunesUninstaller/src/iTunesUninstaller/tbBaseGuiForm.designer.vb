Namespace quameVik.Components
Partial Class tbBaseGuiForm
    Inherits tbBaseForm

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'tbBaseGuiForm
        '
        Me.ClientSize = New System.Drawing.Size(300, 300)
        Me.Name = "tbBaseGuiForm"
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
