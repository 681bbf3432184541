Imports System.Reflection
Imports iTunesUninstaller

Public Class KitTests

    Private Shared Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, New Type() {e.GetType()}, Nothing).Invoke(target, New Object() {e})
    End Sub

    Private Shared Sub Click(ByVal button As Control)
        Raise(button, "OnClick", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub MainWindowLoadWiresItsButtonsByNameAndCloseHonoursTheVeto()
        Dim form As New MainForm()
        Try
            form.Show()
            Application.DoEvents()
            Assert.True(form.InitCompleted)
            Dim close As Control = form.Controls("btn_close")
            Dim minimize As Control = form.Controls("btn_minimize")
            ' Both found by name: laid from the top-right corner, padding 6, close, a 2-pixel gap, minimize.
            Assert.Equal(New Point(form.Width - 6 - close.Width, 6), close.Location)
            Assert.Equal(close.Left - 2 - minimize.Width, minimize.Left)


            form.AllowFormClose = False
            Click(close)
            Assert.False(form.IsDisposed)
            form.AllowFormClose = True
            Click(close)
            Assert.True(form.IsDisposed)
        Finally
            form.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub EscClosesTheMainWindow()
        Dim form As New MainForm()
        Try
            form.Show()
            Application.DoEvents()
            Raise(form, "OnKeyDown", New KeyEventArgs(Keys.A))
            Assert.False(form.IsDisposed)
            Raise(form, "OnKeyDown", New KeyEventArgs(Keys.Escape))
            Assert.True(form.IsDisposed)
        Finally
            form.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub DraggingTheMainWindowMovesItByTheMouseStep()
        Dim form As New MainForm()
        Try
            form.Show()
            Application.DoEvents()
            Dim start As Point = form.Location
            Raise(form, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 100, 100, 0))
            Raise(form, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 100, 100, 0))
            Raise(form, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 120, 105, 0))
            Raise(form, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 130, 110, 0))
            Assert.Equal(start, form.Location)
            Raise(form, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 130, 110, 0))
            Assert.Equal(New Point(start.X + 30, start.Y + 10), form.Location)
        Finally
            form.Dispose()
        End Try
    End Sub

    Private Class PaintedButton
        Inherits tbButton

        Public Function PaintAs(ByVal state As MouseStates) As Bitmap
            m_MouseState = state
            Dim bmp As New Bitmap(Width, Height)
            Using g As Graphics = Graphics.FromImage(bmp)
                OnPaint(New PaintEventArgs(g, ClientRectangle))
            End Using
            Return bmp
        End Function
    End Class

    <Fact>
    Public Sub ButtonPaintsTheSliceOfItsStateAndSizesToItsText()
        Dim colors As Color() = {Color.Red, Color.Lime, Color.Blue, Color.Gray}
        Dim strip As New Bitmap(40, 10)
        Using g As Graphics = Graphics.FromImage(strip)
            For i As Integer = 0 To 3
                g.FillRectangle(New SolidBrush(colors(i)), i * 10, 0, 10, 10)
            Next
        End Using
        Using button As New PaintedButton()
            button.tbBackgroundImage = strip
            button.tbBackgroundImageState = ImageState.FourState
            button.tbAutoSize = True
            Assert.Equal(New Size(10, 10), button.Size)
            Assert.Equal(Color.Red.ToArgb(), button.PaintAs(MouseStates.MouseLeave).GetPixel(0, 0).ToArgb())
            Assert.Equal(Color.Lime.ToArgb(), button.PaintAs(MouseStates.MouseHover).GetPixel(9, 9).ToArgb())
            Assert.Equal(Color.Blue.ToArgb(), button.PaintAs(MouseStates.MouseDown).GetPixel(5, 5).ToArgb())
            button.Enabled = False
            Assert.Equal(Color.Gray.ToArgb(), button.PaintAs(MouseStates.MouseHover).GetPixel(5, 5).ToArgb())

            button.Padding = New Padding(4)
            button.tbAutoSizeEx = True
            button.tbText = "Remove all"
            Assert.Equal(8 + TextRenderer.MeasureText("Remove all", button.Font).Width, button.Width)
            ' A tip drawn on the button stacks under the text once.
            button.tbTextAlign = ContentAlignment.TopCenter
            button.tbShowToolTipOnButton = True
            button.tbToolTip = "2 apps"
            Assert.Equal(8 + TextRenderer.MeasureText("Remove all", button.Font).Height + TextRenderer.MeasureText("2 apps", button.Font).Height, button.Height)
            ' Text set through a Control reference is the button's text.
            CType(button, Control).Text = "Keep data"
            Assert.Equal("Keep data", button.tbText)
        End Using
        ' With no background, the state images give the size.
        Using button As New tbButton()
            button.tbImageMouseLeave = New Bitmap(30, 12)
            button.tbAutoSize = True
            Assert.Equal(New Size(30, 12), button.Size)
        End Using
    End Sub

    <Fact>
    Public Sub NineSliceKeepsTheCornersAndStretchesTheEdgesAndTheMiddle()
        ' One pixel a part: margins of 1 around a 3x3 image.
        Dim src As New Bitmap(3, 3)
        For y As Integer = 0 To 2
            For x As Integer = 0 To 2
                src.SetPixel(x, y, Color.FromArgb(255, 40 + x * 80, 40 + y * 80, 7))
            Next
        Next
        Dim dst As New Bitmap(12, 9)
        Using g As Graphics = Graphics.FromImage(dst)
            GuiHelper.DrawImage(g, New Rectangle(1, 1, 10, 7), New tbSplitStructure(1, 1, 1, 1), src)
        End Using
        For y As Integer = 1 To 7
            For x As Integer = 1 To 10
                Dim part As Color = src.GetPixel(If(x = 1, 0, If(x = 10, 2, 1)), If(y = 1, 0, If(y = 7, 2, 1)))
                Assert.Equal(part.ToArgb(), dst.GetPixel(x, y).ToArgb())
            Next
        Next
        Assert.Equal(0, dst.GetPixel(0, 0).A)
        Assert.Equal(0, dst.GetPixel(11, 8).A)
    End Sub

End Class
