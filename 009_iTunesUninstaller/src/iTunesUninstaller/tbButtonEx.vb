' Adds to tbButton an optional image drawn after the base painting, placed at the right edge,
' centered vertically, and moved in from the edge by the right value of a padding setting.
' Changing either the image or the padding repaints the control.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports System

Namespace quameVik.Components
<DefaultEvent("Click")> _
Public Class tbButtonEx
    Inherits tbButton

    Private mRightIcon As Image
    ''' <summary>
    ''' Only the Right value of this padding is used when placing the right-hand image.
    ''' </summary>
    Private mRingtIconPadding As Padding = Padding.Empty
    Public Property tbRingtIconPadding() As Padding
        Get
            Return mRingtIconPadding
        End Get
        Set(ByVal value As Padding)
            mRingtIconPadding = value
            Me.Invalidate()
        End Set
    End Property

    Public Property tbRightIcon() As Image
        Get

            Return mRightIcon

        End Get
        Set(ByVal value As Image)
            mRightIcon = value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

        Dim SplitIcon As Image = mRightIcon

        ' With no image set, only the base painting is done.
        If SplitIcon Is Nothing = False Then

            ' For example, in a 200x40 control with a 16x16 image and a right padding of 8, the
            ' image is drawn at x 176, y 12, using its full source rectangle at its natural size.
            Dim tbRightRect As Rectangle = New Rectangle(Me.Width - tbRingtIconPadding.Right - SplitIcon.Width, (Me.Height - SplitIcon.Height) \ 2, SplitIcon.Width, SplitIcon.Height)

            e.Graphics.DrawImage(SplitIcon, tbRightRect, New Rectangle(0, 0, SplitIcon.Width, SplitIcon.Height), GraphicsUnit.Pixel)

        End If
    End Sub
End Class
End Namespace
