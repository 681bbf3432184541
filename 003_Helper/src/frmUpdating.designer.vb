<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdating
    Inherits quameVik.Components.tbBaseGuiForm

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tbPanel1 = New quameVik.Components.tbPanel()
        Me.btnCancel = New quameVik.Components.tbButton()
        Me.lblDescription = New quameVik.Components.tbLabel()
        Me.prgDownload = New quameVik.Components.tbControlBar()
        Me.tbPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbPanel1
        '
        Me.tbPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.tbPanel1.Controls.Add(Me.btnCancel)
        Me.tbPanel1.Controls.Add(Me.lblDescription)
        Me.tbPanel1.Controls.Add(Me.prgDownload)
        Me.tbPanel1.InnerBorderColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.tbPanel1.Location = New System.Drawing.Point(2, -1)
        Me.tbPanel1.Name = "tbPanel1"
        Me.tbPanel1.Size = New System.Drawing.Size(633, 269)
        Me.tbPanel1.TabIndex = 2
        Me.tbPanel1.UseWindowAccentColor = True
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.btnCancel.BackgroundImage = Global.Helper.My.Resources.frmUpdating.Cancel
        Me.btnCancel.FlatAppearance.BorderSize = 0
        Me.btnCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btnCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(276, 209)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(43, 43)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.UseVisualStyleBackColor = False
        Me.btnCancel.UseWindowAccentColor = True
        '
        'lblDescription
        '
        Me.lblDescription.FontSize = quameVik.Components.tbLabel.TitleFont.Normal
        Me.lblDescription.Location = New System.Drawing.Point(44, 43)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(546, 42)
        Me.lblDescription.TabIndex = 10
        Me.lblDescription.Text = "Updating Framework"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblDescription.UseCompatibleTextRendering = True
        '
        'prgDownload
        '
        Me.prgDownload.BarColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.prgDownload.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(169, Byte), Integer))
        Me.prgDownload.Location = New System.Drawing.Point(44, 101)
        Me.prgDownload.Name = "prgDownload"
        Me.prgDownload.Size = New System.Drawing.Size(546, 28)
        Me.prgDownload.TabIndex = 2
        Me.prgDownload.Text = "TbControlBar1"
        Me.prgDownload.Value = 0
        '
        'frmUpdating
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(635, 268)
        Me.Controls.Add(Me.tbPanel1)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUpdating"
        Me.Text = "Check for Update"
        Me.tbPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents tbPanel1 As quameVik.Components.tbPanel
    Friend WithEvents btnCancel As quameVik.Components.tbButton
    Private WithEvents lblDescription As quameVik.Components.tbLabel
    Friend WithEvents prgDownload As quameVik.Components.tbControlBar

#End Region

End Class
