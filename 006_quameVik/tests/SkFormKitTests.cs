using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using quameVik.CoreModule;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace BTPhone.Tests
{
    public class SkFormKitTests
    {
        class TestForm : skForm
        {
            public int ControlsInited;
            protected override void InitControls() { ControlsInited++; }
            public void Send(int msg, int wParam, int x, int y)
            {
                Message m = Message.Create(Handle, msg, (IntPtr)wParam, (IntPtr)((y << 16) | (x & 0xFFFF)));
                WndProc(ref m);
                LastResult = (int)m.Result;
            }
            public int LastResult;
        }

        class TestLabel : skLinkLabel
        {
            public void Click(Point p)
            {
                OnMouseDown(new MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0));
                OnMouseUp(new MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0));
            }
            public void Enter() { OnMouseEnter(EventArgs.Empty); }
        }

        static void Pump(int milliseconds)
        {
            DateTime end = DateTime.Now.AddMilliseconds(milliseconds);
            while (DateTime.Now < end)
            {
                Application.DoEvents();
                System.Threading.Thread.Sleep(10);
            }
        }

        /// Runs the action on the open dialog of type T once it shows, while the caller's modal call runs.
        static void WhenShown<T>(Action<T> action) where T : Form
        {
            Timer timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                T box = Application.OpenForms.OfType<T>().FirstOrDefault(f => f.Visible);
                if (box == null) return;
                timer.Stop();
                action(box);
            };
            timer.Start();
        }

        [Fact]
        public void FormLoadsAndMovesAndResizesFromMouseMessages()
        {
            Exception thrown = null;
            System.Threading.ThreadExceptionEventHandler onThrown = (s, e) => thrown = e.Exception;
            Application.ThreadException += onThrown;
            using (TestForm form = new TestForm { StartPosition = FormStartPosition.Manual, Location = new Point(100, 100), Size = new Size(300, 200) })
            {
                WinMsg raised = null;
                form.WinMsg += (s, e) => { if (e.m.Msg == WindowMessages.gvSysComand) raised = e; };
                form.Show();
                Pump(200);
                Assert.Equal(1, form.ControlsInited);
                Assert.Equal(FormBorderStyle.None, form.FormBorderStyle);
                Assert.False(form.ShowInTaskbar);

                // A press in the body asks for a system move; dragging moves the form with the cursor.
                form.Send(0x0201, 1, 150, 100);
                Assert.Equal(WindowMessages.gvScMove, (int)raised.m.WParam);
                Cursor.Position = new Point(400, 300);
                form.Send(0x0200, 1, 150, 100);
                form.Send(0x0202, 0, 150, 100);
                Assert.Equal(new Point(250, 200), form.Location);
                // With moving turned off, a drag in the body leaves the form where it is.
                form.skCanbeMove = false;
                form.Send(0x0201, 1, 150, 100);
                Cursor.Position = new Point(500, 400);
                form.Send(0x0200, 1, 150, 100);
                form.Send(0x0202, 0, 150, 100);
                Assert.Equal(new Point(250, 200), form.Location);

                // The corner and edge strips answer the hit test with the resize codes.
                form.Send(WindowMessages.gvWmNcHitTest, 0, form.Right - 2, form.Bottom - 2);
                Assert.Equal(WM_NCHITTEST.HTBOTTOMRIGHT, form.LastResult);
                form.Send(WindowMessages.gvWmNcHitTest, 0, form.Left + 1, form.Top + 100);
                Assert.Equal(WM_NCHITTEST.HTLEFT, form.LastResult);
                form.Send(WindowMessages.gvWmNcHitTest, 0, form.Left + 150, form.Top + 100);
                Assert.Equal(WM_NCHITTEST.HTCLIENT, form.LastResult);

                // Closed, it leaves no window of its own behind to be painted.
                form.Close();
                Pump(300);
            }
            Application.ThreadException -= onThrown;
            Assert.Null(thrown);
        }

        [Fact]
        public void SpecialTextOfALinkLabelRaisesItsEventWhenClicked()
        {
            using (Form host = new Form())
            {
                TestLabel label = new TestLabel { Size = new Size(300, 30) };
                host.Controls.Add(label);
                host.Show();
                label.Text = "Read the help page";
                label.AddSpecial("help", label.Font, Color.Blue);
                label.AddSpecial("Read", label.Font, Color.Blue);
                skItemInfo clicked = null;
                label.ItemClick += (s, e) => clicked = e;

                label.Click(new Point(2, 2));
                Assert.Null(clicked);
                bool entered = false;
                label.MouseEnter += (s, e) => entered = true;
                label.Enter();
                Assert.True(entered);

                // A background strip of three frames sizes a label to one frame and draws the
                // frame of its state.
                Bitmap strip = new Bitmap(30, 90);
                using (Graphics g = Graphics.FromImage(strip))
                    for (int i = 0; i < 3; i++)
                        g.FillRectangle(new SolidBrush(new[] { Color.Red, Color.Lime, Color.Blue }[i]), 0, i * 30, 30, 30);
                skLabel framed = new skLabel { skBackgroundImage = strip, skBackgroundImageState = skImageState.Leave };
                host.Controls.Add(framed);
                framed.skAutoSizeByBackgroudImage = true;
                Assert.Equal(new Size(30, 30), framed.Size);
                Bitmap frame = new Bitmap(30, 30);
                framed.DrawToBitmap(frame, new Rectangle(0, 0, 30, 30));
                Assert.Equal(Color.Lime.ToArgb(), frame.GetPixel(15, 15).ToArgb());
                // The words as drawn: inked columns, parted where more than 4 columns lie between.
                Bitmap bmp = new Bitmap(label.Width, label.Height);
                label.DrawToBitmap(bmp, new Rectangle(Point.Empty, label.Size));
                int[] ink = Enumerable.Range(0, bmp.Width).Where(x => Enumerable.Range(0, bmp.Height).Any(y => bmp.GetPixel(x, y).R < 128)).ToArray();
                int[] starts = ink.Where((x, i) => i == 0 || x - ink[i - 1] > 4).ToArray();
                int[] ends = ink.Where((x, i) => i == ink.Length - 1 || ink[i + 1] - x > 4).ToArray();
                // A click on the first or last inked column of a special raises it; one midway to
                // the next word does not.
                foreach (int word in new[] { 0, 2 })
                {
                    foreach (int x in new[] { starts[word], ends[word], (ends[word] + starts[word + 1] + 1) / 2 })
                    {
                        clicked = null;
                        label.Click(new Point(x, 7));
                        Assert.Equal(x > ends[word] ? null : word == 0 ? "Read" : "help", clicked?.Key);
                    }
                }

                // Of two specials that start at one place, the longer one is raised.
                label.AddSpecial("help page", label.Font, Color.Blue);
                clicked = null;
                label.Click(new Point(starts[3] + 1, 7));
                Assert.Equal("help page", clicked?.Key);
            }
        }

        [Fact]
        public void MessageBoxButtonsGiveTheirDialogResult()
        {
            Size shown = Size.Empty, needed = Size.Empty;
            WhenShown<skMessageBox>(box =>
            {
                skButton no = box.Controls.OfType<skButton>().First(b => b.DialogResult == DialogResult.No);
                shown = no.Size;
                needed = TextRenderer.MeasureText(no.Text, no.Font);
                no.PerformClick();
            });
            Assert.Equal(DialogResult.No, skMessageBox.Show("Delete the file?", "Files", MessageBoxButtons.YesNo));
            Assert.True(shown.Width >= needed.Width && shown.Height >= needed.Height, shown + " does not hold " + needed);

            // Cancel with the check box left as it was keeps the caller's choice.
            skMsgInfo info = new skMsgInfo { CheckBoxText = "Do not ask again", Checked = true };
            WhenShown<skMessageBox>(box => box.Controls.OfType<skButton>().First(b => b.DialogResult == DialogResult.Cancel).PerformClick());
            Assert.Equal(DialogResult.Cancel, skMessageBox.Show("Delete the file?", "Files", MessageBoxButtons.OKCancel, info));
            Assert.True(info.Checked);
        }

        [Fact]
        public void InputBoxReturnsTheTypedText()
        {
            skMsgInfo info = new skMsgInfo { SourceText = "old name" };
            bool fieldOnTop = false;
            int parentChanges = 0;
            WhenShown<skMessageBox>(box =>
            {
                skTextBox field = box.Controls.OfType<skTextBox>().Single();
                // Inside the box, and the control that a click at its middle reaches.
                Point middle = new Point(field.Left + field.Width / 2, field.Top + field.Height / 2);
                fieldOnTop = box.ClientRectangle.Contains(field.Bounds) && box.GetChildAtPoint(middle) == field;
                // The pointer rests on the field, which has a tooltip: hovering must not detach it.
                field.ParentChanged += (s, e) => parentChanges++;
                Cursor.Position = box.PointToScreen(middle);
                Timer rest = new Timer { Interval = 400 };
                rest.Tick += (s, e) =>
                {
                    rest.Stop();
                    field.InnerTextBox.Text = "new name";
                    box.Controls.OfType<skButton>().First(b => b.DialogResult == DialogResult.OK).PerformClick();
                };
                rest.Start();
            });
            Assert.Equal(DialogResult.OK, skInputBox.Show("Rename", "Files", info));
            Assert.Equal("new name", info.SourceText);
            Assert.True(fieldOnTop);
            Assert.Equal(0, parentChanges);
        }

        [Fact]
        public void NoticesShowByTheirControlAndCloseThemselves()
        {
            using (Form host = new Form { StartPosition = FormStartPosition.Manual, Location = new Point(50, 60), Size = new Size(400, 300) })
            {
                host.Show();
                Pump(100);
                skSplashBox.Show("Saved in the album folder", host, 0.3);
                skSplashBoxNew.Show("Copied", host, 0.3);
                Form box = Application.OpenForms.OfType<skSplashBox>().Single();
                Form boxNew = Application.OpenForms.OfType<skSplashBoxNew>().Single();
                Assert.True(box.Visible && boxNew.Visible);
                Assert.Equal(host.PointToScreen(Point.Empty), box.Location);
                Assert.Equal(host.PointToScreen(Point.Empty), boxNew.Location);
                // A short message stays on one line.
                Assert.True(box.Height < 2 * SystemFonts.DefaultFont.Height + 86, box.Size.ToString());

                Pump(1000);
                Assert.True(box.IsDisposed);
                Assert.True(boxNew.IsDisposed);
            }
        }

        static bool HasColor(Bitmap bmp, Rectangle area, Func<Color, bool> match)
        {
            for (int x = area.Left; x < area.Right; x++)
                for (int y = area.Top; y < area.Bottom; y++)
                    if (match(bmp.GetPixel(x, y))) return true;
            return false;
        }

        [Fact]
        public void FlowPanelLaysOutItsItemsAndPaintsGroupNameAndNoDataHint()
        {
            using (Form host = new Form { Size = new Size(500, 400) })
            {
                skFlowLayoutPanel panel = new skFlowLayoutPanel { Size = new Size(300, 100), BackColor = Color.White, skGroupName = "Games", skGroupNameColor = Color.Red, skShowGroup = true, skGroupNamePlaceItem = 1 };
                host.Controls.Add(panel);
                Panel first = new Panel { Size = new Size(50, 40) };
                Panel second = new Panel { Size = new Size(50, 40) };
                panel.Controls.Add(first);
                panel.Controls.Add(second);
                host.Show();
                Assert.Equal(new Point(50 + panel.skMarginItem, 0), second.Location);

                Bitmap bmp = new Bitmap(panel.Width, panel.Height);
                panel.DrawToBitmap(bmp, new Rectangle(Point.Empty, panel.Size));
                Assert.True(HasColor(bmp, new Rectangle(0, 50, 100, 50), c => c.R > 180 && c.G < 100 && c.B < 100));

                // The separator after the first item sits in the gap before the second, across and down.
                Bitmap split = new Bitmap(5, 5);
                using (Graphics g = Graphics.FromImage(split)) g.Clear(Color.Blue);
                panel.skSplitImage = split;
                panel.DrawToBitmap(bmp, new Rectangle(Point.Empty, panel.Size));
                Assert.Equal(Color.Blue.ToArgb(), bmp.GetPixel(62, 2).ToArgb());
                panel.skFlowDirection = FlowDirection.TopDown;
                panel.AutoLayout();
                Assert.Equal(new Point(0, 40 + panel.skMarginItem), second.Location);
                panel.DrawToBitmap(bmp, new Rectangle(Point.Empty, panel.Size));
                Assert.Equal(Color.Blue.ToArgb(), bmp.GetPixel(2, 52).ToArgb());

                Bitmap icon = new Bitmap(20, 20);
                using (Graphics g = Graphics.FromImage(icon)) g.Clear(Color.Blue);
                skFlowLayoutPanel empty = new skFlowLayoutPanel { Size = new Size(300, 100), BackColor = Color.White, skShowNoData = true, skNoDataImage = icon, skNoDataText = "Nothing here", skNoDataTextColor = Color.Red, skNoDataTextFont = new Font(FontFamily.GenericSansSerif, 10f) };
                host.Controls.Add(empty);
                Bitmap hint = new Bitmap(empty.Width, empty.Height);
                empty.DrawToBitmap(hint, new Rectangle(Point.Empty, empty.Size));
                Assert.Equal(Color.Blue.ToArgb(), hint.GetPixel(empty.Width - 10, empty.Height / 2).ToArgb());
                Assert.True(HasColor(hint, new Rectangle(100, 0, 200, 100), c => c.R > 180 && c.G < 100 && c.B < 100));

                // With no items, sized by its items and showing its group name and separators, it
                // takes the least extent and paints the hint without an icon.
                skFlowLayoutPanel bare = new skFlowLayoutPanel { Size = new Size(300, 100), BackColor = Color.White, skSplitImage = split, skAutoSizeSubview = true, skShowGroup = true, skGroupName = "Games", skShowNoData = true, skNoDataText = "Nothing here", skNoDataTextColor = Color.Red };
                bare.IsSuspendLayout = false;
                Assert.Equal(new Size(1, 0), bare.AutoScrollMinSize);
                Bitmap bareHint = new Bitmap(bare.Width, bare.Height);
                bare.DrawToBitmap(bareHint, new Rectangle(Point.Empty, bare.Size));
                Assert.True(HasColor(bareHint, new Rectangle(100, 0, 200, 100), c => c.R > 180 && c.G < 100 && c.B < 100));
            }
        }
    }
}
