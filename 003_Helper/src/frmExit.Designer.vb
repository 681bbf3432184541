<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExit
    Inherits quameVik.Components.tbBaseGuiForm

#Region " Designer "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnCloseForm = New quameVik.Components.tbButton()
        Me.tbPanel1 = New quameVik.Components.tbPanel()
        Me.lblDescription = New quameVik.Components.tbLabel()
        Me.btnYes = New quameVik.Components.tbButton()
        Me.btnNo = New quameVik.Components.tbButton()
        Me.DefaultImage = Global.Helper.My.Resources.frmLanguages.DefaultImage
        Me.DefaultIcon = Global.Helper.My.Resources.frmLanguages.DefaultIcon
        Me.tbPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCloseForm
        '
        Me.btnCloseForm.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.btnCloseForm.BackgroundImage = Global.Helper.My.Resources.frmExit.Close
        Me.btnCloseForm.FlatAppearance.BorderSize = 0
        Me.btnCloseForm.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btnCloseForm.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.btnCloseForm.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseForm.Location = New System.Drawing.Point(276, 0)
        Me.btnCloseForm.Name = "btnCloseForm"
        Me.btnCloseForm.Size = New System.Drawing.Size(43, 43)
        Me.btnCloseForm.TabIndex = 4
        Me.btnCloseForm.UseVisualStyleBackColor = False
        Me.btnCloseForm.UseWindowAccentColor = True
        '
        'tbPanel1
        '
        Me.tbPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.tbPanel1.Controls.Add(Me.lblDescription)
        Me.tbPanel1.Controls.Add(Me.btnYes)
        Me.tbPanel1.Controls.Add(Me.btnNo)
        Me.tbPanel1.Controls.Add(Me.btnCloseForm)
        Me.tbPanel1.InnerBorderColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.tbPanel1.Location = New System.Drawing.Point(2, -1)
        Me.tbPanel1.Name = "tbPanel1"
        Me.tbPanel1.Size = New System.Drawing.Size(633, 337)
        Me.tbPanel1.TabIndex = 2
        Me.tbPanel1.UseWindowAccentColor = True
        '
        'lblDescription
        '
        Me.lblDescription.FontSize = quameVik.Components.tbLabel.TitleFont.Normal
        Me.lblDescription.ForeColor = System.Drawing.Color.White
        Me.lblDescription.Location = New System.Drawing.Point(44, 104)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(546, 93)
        Me.lblDescription.TabIndex = 10
        Me.lblDescription.Text = "Do you really want to close liveBoost?"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblDescription.UseCompatibleTextRendering = True
        '
        'btnYes
        '
        Me.btnYes.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.btnYes.BackgroundImage = Global.Helper.My.Resources.frmExit.Yes
        Me.btnYes.FlatAppearance.BorderSize = 0
        Me.btnYes.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btnYes.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.btnYes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnYes.Location = New System.Drawing.Point(45, 197)
        Me.btnYes.Name = "btnYes"
        Me.btnYes.Size = New System.Drawing.Size(253, 43)
        Me.btnYes.TabIndex = 5
        Me.btnYes.UseVisualStyleBackColor = False
        Me.btnYes.UseWindowAccentColor = True
        '
        'btnNo
        '
        Me.btnNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.btnNo.BackgroundImage = Global.Helper.My.Resources.frmExit.No
        Me.btnNo.FlatAppearance.BorderSize = 0
        Me.btnNo.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btnNo.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.btnNo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNo.Location = New System.Drawing.Point(298, 197)
        Me.btnNo.Name = "btnNo"
        Me.btnNo.Size = New System.Drawing.Size(253, 43)
        Me.btnNo.TabIndex = 6
        Me.btnNo.UseVisualStyleBackColor = False
        Me.btnNo.UseWindowAccentColor = True
        '
        'frmExit
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.CancelButton = Me.btnCloseForm
        Me.ClientSize = New System.Drawing.Size(635, 336)
        Me.Controls.Add(Me.tbPanel1)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExit"
        Me.Text = "Exit"
        Me.tbPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btnCloseForm As quameVik.Components.tbButton
    Private WithEvents tbPanel1 As quameVik.Components.tbPanel
    Private WithEvents lblDescription As quameVik.Components.tbLabel
    Private WithEvents btnYes As quameVik.Components.tbButton
    Friend WithEvents btnNo As quameVik.Components.tbButton

#End Region

End Class
