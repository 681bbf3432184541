Imports System.ComponentModel
Imports Microsoft.Win32

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LiveUpdateFormNew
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LiveUpdateFormNew))
        Me.rtxUpdateLog = New System.Windows.Forms.RichTextBox()
        Me.btnCancel = New quameVik.Components.tbButton()
        Me.btnDownload = New quameVik.Components.tbButton()
        Me.CheckUpdateWorker = New System.ComponentModel.BackgroundWorker()
        Me.btnClose = New quameVik.Components.tbButton()
        Me.pnlBackground = New quameVik.Components.tbPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnIcon = New quameVik.Components.tbButton()
        Me.pnlLog = New quameVik.Components.tbPanel()
        Me.btnMin = New quameVik.Components.tbButton()
        Me.pnlBackground.SuspendLayout()
        Me.pnlLog.SuspendLayout()
        Me.SuspendLayout()
        '
        'rtxUpdateLog
        '
        Me.rtxUpdateLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.rtxUpdateLog.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxUpdateLog.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.rtxUpdateLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtxUpdateLog.ForeColor = System.Drawing.Color.White
        Me.rtxUpdateLog.Location = New System.Drawing.Point(0, 0)
        Me.rtxUpdateLog.Name = "rtxUpdateLog"
        Me.rtxUpdateLog.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.rtxUpdateLog.Size = New System.Drawing.Size(743, 47)
        Me.rtxUpdateLog.TabIndex = 2
        Me.rtxUpdateLog.Text = ""
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.btnCancel.BackgroundImage = Global.Helper.My.Resources.LiveUpdateFormNew.Cancel
        Me.btnCancel.FlatAppearance.BorderSize = 0
        Me.btnCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btnCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(691, 157)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(39, 39)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnDownload
        '
        Me.btnDownload.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.btnDownload.BackgroundImage = Global.Helper.My.Resources.LiveUpdateFormNew.Update2
        Me.btnDownload.FlatAppearance.BorderSize = 0
        Me.btnDownload.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btnDownload.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.btnDownload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDownload.Location = New System.Drawing.Point(46, 75)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(163, 36)
        Me.btnDownload.TabIndex = 1
        Me.btnDownload.TabStop = False
        Me.btnDownload.UseVisualStyleBackColor = False
        '
        'CheckUpdateWorker
        '
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.btnClose.BackgroundImage = Global.Helper.My.Resources.LiveUpdateFormNew.Close
        Me.btnClose.FlatAppearance.BorderSize = 0
        Me.btnClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btnClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Location = New System.Drawing.Point(691, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(39, 39)
        Me.btnClose.TabIndex = 6
        Me.btnClose.TabStop = False
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'pnlBackground
        '
        Me.pnlBackground.BackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(21, Byte), Integer))
        Me.pnlBackground.Controls.Add(Me.lblTitle)
        Me.pnlBackground.Controls.Add(Me.btnIcon)
        Me.pnlBackground.Controls.Add(Me.btnClose)
        Me.pnlBackground.Location = New System.Drawing.Point(12, 2)
        Me.pnlBackground.Name = "pnlBackground"
        Me.pnlBackground.Size = New System.Drawing.Size(731, 41)
        Me.pnlBackground.TabIndex = 7
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(101, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(22, 25)
        Me.lblTitle.TabIndex = 8
        Me.lblTitle.Text = "..."
        '
        'btnIcon
        '
        Me.btnIcon.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.btnIcon.BackgroundImage = Global.Helper.My.Resources.LiveUpdateFormNew.icon
        Me.btnIcon.FlatAppearance.BorderSize = 0
        Me.btnIcon.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btnIcon.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.btnIcon.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnIcon.Location = New System.Drawing.Point(42, 3)
        Me.btnIcon.Name = "btnIcon"
        Me.btnIcon.Size = New System.Drawing.Size(33, 33)
        Me.btnIcon.TabIndex = 7
        Me.btnIcon.UseVisualStyleBackColor = False
        '
        'pnlLog
        '
        Me.pnlLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.pnlLog.Controls.Add(Me.btnMin)
        Me.pnlLog.Controls.Add(Me.rtxUpdateLog)
        Me.pnlLog.Controls.Add(Me.btnDownload)
        Me.pnlLog.Controls.Add(Me.btnCancel)
        Me.pnlLog.Location = New System.Drawing.Point(12, 49)
        Me.pnlLog.Name = "pnlLog"
        Me.pnlLog.Size = New System.Drawing.Size(743, 199)
        Me.pnlLog.TabIndex = 8
        '
        'btnMin
        '
        Me.btnMin.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.btnMin.BackgroundImage = Global.Helper.My.Resources.LiveUpdateFormNew.Minimize
        Me.btnMin.FlatAppearance.BorderSize = 0
        Me.btnMin.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btnMin.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.btnMin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMin.Location = New System.Drawing.Point(651, 157)
        Me.btnMin.Name = "btnMin"
        Me.btnMin.Size = New System.Drawing.Size(39, 39)
        Me.btnMin.TabIndex = 7
        Me.btnMin.UseVisualStyleBackColor = False
        '
        'LiveUpdateFormNew
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(440, 572)
        Me.Controls.Add(Me.pnlLog)
        Me.Controls.Add(Me.pnlBackground)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LiveUpdateFormNew"
        Me.Text = "frmUpdate"
        Me.pnlBackground.ResumeLayout(False)
        Me.pnlBackground.PerformLayout()
        Me.pnlLog.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rtxUpdateLog As System.Windows.Forms.RichTextBox
    Friend WithEvents btnCancel As quameVik.Components.tbButton
    Friend WithEvents btnDownload As quameVik.Components.tbButton
    Friend WithEvents CheckUpdateWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnClose As quameVik.Components.tbButton
    Friend WithEvents pnlBackground As quameVik.Components.tbPanel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnIcon As quameVik.Components.tbButton
    Friend WithEvents pnlLog As quameVik.Components.tbPanel
    Friend WithEvents btnMin As quameVik.Components.tbButton

#End Region

End Class
