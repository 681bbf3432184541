Imports System.ComponentModel

Namespace quameVik.Components
''' <summary>
''' The newer members of tbButton: the flat look of a ButtonBase (FlatStyle, FlatAppearance: the
''' colours under the mouse and the border), a progress strip and a dot over the button, the tip
''' on hover (tbShowTip), and IButtonControl, so that a form can take it as its AcceptButton or
''' CancelButton.
''' </summary>
Partial Public Class tbButton
    Implements IButtonControl

    Private m_FlatAppearance As New tbFlatAppearance()
    Private m_FlatStyle As FlatStyle = FlatStyle.Standard
    Private m_UseVisualStyleBackColor As Boolean = True
    Private m_UseWindowAccentColor As Boolean
    Private m_ProgressValue As Integer
    Private m_ShowProgress As Boolean
    Private m_ShowDot As Boolean
    Private m_DialogResult As Windows.Forms.DialogResult = Windows.Forms.DialogResult.None

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property FlatAppearance() As tbFlatAppearance
        Get
            Return m_FlatAppearance
        End Get
    End Property

    ''' <summary>
    ''' Flat: the FlatAppearance colours fill the button under the mouse, and its border is drawn.
    ''' </summary>
    Public Property FlatStyle() As FlatStyle
        Get
            Return m_FlatStyle
        End Get
        Set(ByVal value As FlatStyle)
            m_FlatStyle = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Kept for the designers; this control draws no visual style, so its BackColor always shows.
    ''' </summary>
    Public Property UseVisualStyleBackColor() As Boolean
        Get
            Return m_UseVisualStyleBackColor
        End Get
        Set(ByVal value As Boolean)
            m_UseVisualStyleBackColor = value
        End Set
    End Property

    ''' <summary>
    ''' The flat border takes the window accent colour (the system highlight colour).
    ''' </summary>
    Public Property UseWindowAccentColor() As Boolean
        Get
            Return m_UseWindowAccentColor
        End Get
        Set(ByVal value As Boolean)
            m_UseWindowAccentColor = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The percentage (0 to 100) of the progress strip shown along the bottom with tbShowProgress.
    ''' </summary>
    Public Property tbProgressValue() As Integer
        Get
            Return m_ProgressValue
        End Get
        Set(ByVal value As Integer)
            m_ProgressValue = Math.Max(0, Math.Min(100, value))
            Me.Invalidate()
        End Set
    End Property

    Public Property tbShowProgress() As Boolean
        Get
            Return m_ShowProgress
        End Get
        Set(ByVal value As Boolean)
            m_ShowProgress = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' A small red dot at the top right, as a "something new" mark.
    ''' </summary>
    Public Property tbShowDot() As Boolean
        Get
            Return m_ShowDot
        End Get
        Set(ByVal value As Boolean)
            m_ShowDot = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Whether the tip (tbToolTip, else the text) pops up while the mouse is over the button.
    ''' </summary>
    Public Property tbShowTip() As Boolean
        Get
            Return m_ShowToolTip
        End Get
        Set(ByVal value As Boolean)
            m_ShowToolTip = value
        End Set
    End Property

    ''' <summary>
    ''' The result a click gives the button's form; a form's CancelButton gets Cancel.
    ''' </summary>
    Public Property DialogResult() As Windows.Forms.DialogResult Implements IButtonControl.DialogResult
        Get
            Return m_DialogResult
        End Get
        Set(ByVal value As Windows.Forms.DialogResult)
            m_DialogResult = value
        End Set
    End Property

    Public Sub NotifyDefault(ByVal value As Boolean) Implements IButtonControl.NotifyDefault
    End Sub

    ''' <summary>
    ''' A left click, as the form raises it for Enter (AcceptButton) or Esc (CancelButton).
    ''' </summary>
    Public Sub PerformClick() Implements IButtonControl.PerformClick
        OnClick(New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
    End Sub

    Private Sub tbButton_ClickDialogResult(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Click
        If m_DialogResult <> Windows.Forms.DialogResult.None AndAlso FindForm() IsNot Nothing Then
            FindForm().DialogResult = m_DialogResult
        End If
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        MyBase.OnPaintBackground(e)
        If m_FlatStyle <> FlatStyle.Flat Then Return
        Dim fill As Color = Color.Empty
        If m_MouseState = MouseStates.MouseDown Then
            fill = m_FlatAppearance.MouseDownBackColor
        ElseIf m_MouseState = MouseStates.MouseHover Then
            fill = m_FlatAppearance.MouseOverBackColor
        End If
        If Not fill.IsEmpty Then
            ' The colour replaces BackColor under the (tiled) background image.
            Using b As New SolidBrush(fill)
                e.Graphics.FillRectangle(b, ClientRectangle)
            End Using
            If BackgroundImage IsNot Nothing Then
                Using t As New TextureBrush(BackgroundImage, Drawing2D.WrapMode.Tile)
                    e.Graphics.FillRectangle(t, ClientRectangle)
                End Using
            End If
        End If
        If m_FlatAppearance.BorderSize > 0 Then
            Dim size As Integer = m_FlatAppearance.BorderSize
            Using p As New Pen(If(m_UseWindowAccentColor, SystemColors.Highlight, ForeColor), size)
                p.Alignment = Drawing2D.PenAlignment.Inset
                e.Graphics.DrawRectangle(p, 0, 0, Width - 1, Height - 1)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Drawn last by OnPaint: the progress strip (3 pixels along the bottom) and the dot.
    ''' </summary>
    Private Sub PaintProgressAndDot(ByVal g As Graphics)
        If m_ShowProgress Then
            Dim strip As New Rectangle(0, Height - 3, Width * m_ProgressValue \ 100, 3)
            If strip.Width > 0 Then g.FillRectangle(SystemBrushes.Highlight, strip)
        End If
        If m_ShowDot Then
            g.FillEllipse(Brushes.Red, Width - 7, 1, 6, 6)
        End If
    End Sub

End Class

''' <summary>
''' The flat look of a tbButton: the border width and the fills under the mouse (Color.Empty: none).
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class tbFlatAppearance
    Private m_BorderSize As Integer = 1
    Private m_MouseDownBackColor As Color = Color.Empty
    Private m_MouseOverBackColor As Color = Color.Empty

    Public Property BorderSize() As Integer
        Get
            Return m_BorderSize
        End Get
        Set(ByVal value As Integer)
            m_BorderSize = value
        End Set
    End Property

    Public Property MouseDownBackColor() As Color
        Get
            Return m_MouseDownBackColor
        End Get
        Set(ByVal value As Color)
            m_MouseDownBackColor = value
        End Set
    End Property

    Public Property MouseOverBackColor() As Color
        Get
            Return m_MouseOverBackColor
        End Get
        Set(ByVal value As Color)
            m_MouseOverBackColor = value
        End Set
    End Property
End Class
End Namespace
