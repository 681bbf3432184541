using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;
using System.Threading.Tasks;
using System.Windows.Forms;
using quameVik.CoreFoundation;
using quameVik.CoreModule;
using Xunit;
using RunType = quameVik.CoreModule.RunType;

namespace BTPhone.Tests
{
    /// The jobs of 006's CoreModule.
    public class CoreModuleJobTests
    {
        class KeyEditor : skControlKey
        {
            public void Drag(Point from, Point to)
            {
                OnMouseDown(new MouseEventArgs(MouseButtons.Left, 1, from.X, from.Y, 0));
                OnMouseMove(new MouseEventArgs(MouseButtons.Left, 0, to.X, to.Y, 0));
                OnMouseUp(new MouseEventArgs(MouseButtons.Left, 1, to.X, to.Y, 0));
            }
            public void Press(Keys key) { OnKeyDown(new KeyEventArgs(key)); }
        }

        class Guide : skPanelGuid
        {
            public void ClickAt(Point p)
            {
                OnMouseMove(new MouseEventArgs(MouseButtons.None, 0, p.X, p.Y, 0));
                OnMouseDown(new MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0));
                OnMouseUp(new MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0));
            }
        }

        static Bitmap Paint(Control control)
        {
            Bitmap bmp = new Bitmap(control.Width, control.Height);
            control.DrawToBitmap(bmp, new Rectangle(Point.Empty, control.Size));
            return bmp;
        }

        static Bitmap Filled(int width, int height, Color color)
        {
            Bitmap bmp = new Bitmap(width, height);
            using (Graphics g = Graphics.FromImage(bmp)) g.Clear(color);
            return bmp;
        }

        [Fact]
        public void KeyEditorAddsDragsResizesBindsAndPaintsKeys()
        {
            using (Form host = new Form { Size = new Size(500, 400) })
            {
                KeyEditor editor = new KeyEditor { Size = new Size(400, 300), skBackgroundColor = Color.White };
                host.Controls.Add(editor);
                host.Show();
                List<skKeyItem> keys = new List<skKeyItem>();
                editor.SetListKey(keys);

                // A press on empty space adds a key there, a press on its body drags it, and a
                // press on its corner resizes it against the opposite corner.
                editor.Drag(new Point(20, 20), new Point(20, 20));
                skKeyItem key = keys.Single();
                Assert.Equal(new Rectangle(20, 20, 100, 50), key.KeyRect);
                editor.Drag(new Point(60, 40), new Point(90, 60));
                Assert.Equal(new Rectangle(50, 40, 100, 50), key.KeyRect);
                editor.Drag(new Point(51, 41), new Point(80, 60));
                Assert.Equal(new Rectangle(80, 60, 70, 30), key.ActualRect);

                // The pending key takes the pressed key; a key another item holds is refused.
                key.Key = "Q";
                skKeyItem other = new skKeyItem { Key = "E", Frame = new Rectangle(200, 150, 60, 60) };
                keys.Add(other);
                editor.CurrentItemText = "Q";
                editor.Press(Keys.W);
                Assert.Equal("W", key.Key);
                Assert.Equal(Color.White, key.Color);
                Assert.Equal(string.Empty, editor.CurrentItemText);
                editor.CurrentItemText = "E";
                editor.Press(Keys.W);
                Assert.Equal("×", other.Key);
                Assert.Equal(editor.skBorderStrokeColorSelect, other.Color);

                Bitmap bmp = Paint(editor);
                Assert.True(bmp.GetPixel(100, 70).R < 200);
                Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(300, 30).ToArgb());
            }
        }

        [Fact]
        public void ImageGuideTurnsPagesByButtonsAndDots()
        {
            using (Form host = new Form { Size = new Size(400, 400) })
            {
                Guide guide = new Guide { Size = new Size(300, 300), PictureSize = new Size(200, 150) };
                host.Controls.Add(guide);
                host.Show();
                List<Image> images = new List<Image> { Filled(200, 150, Color.Blue), Filled(200, 150, Color.Yellow), Filled(200, 150, Color.Magenta) };
                guide.SetListImage(images);
                Assert.Same(images[0], guide.picImage.Image);
                int changes = 0;
                guide.SelectChanged += (s, e) => changes++;

                // Three dots under the picture, centred: the selected one (red) is twice the size.
                Bitmap bmp = Paint(guide);
                Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(104, 158).ToArgb());
                Assert.Equal(Color.Green.ToArgb(), bmp.GetPixel(148, 166).ToArgb());

                // Each step shows the picture at the new index and raises SelectChanged, also when
                // it wraps past either end.
                guide.btnNext.PerformClick();
                Assert.Equal(1, guide.CurrentIndex);
                Assert.Same(images[1], guide.picImage.Image);
                guide.btnPrev.PerformClick();
                guide.btnPrev.PerformClick();
                Assert.Equal(2, guide.CurrentIndex);
                Assert.Same(images[2], guide.picImage.Image);
                Assert.Equal(3, changes);
                guide.btnNext.PerformClick();
                Assert.Equal(4, changes);
                guide.btnPrev.PerformClick();
                guide.ClickAt(new Point(104, 158));
                Assert.Equal(0, guide.CurrentIndex);
                Assert.Equal(Color.Blue.ToArgb(), Paint(guide.picImage).GetPixel(100, 75).ToArgb());
            }
        }

        [Fact]
        public void PictureBoxZoomsItsImageInsideItsBorder()
        {
            using (Form host = new Form { Size = new Size(300, 300) })
            {
                skPictureBox box = new skPictureBox { Size = new Size(100, 100), skBackgroundColor = Color.White, BorderWidth = 2, BorderColor = Color.Red, SizeMode = PictureBoxSizeMode.Zoom, Image = Filled(200, 100, Color.Blue) };
                host.Controls.Add(box);
                host.Show();
                Bitmap bmp = Paint(box);
                Assert.Equal(Color.Blue.ToArgb(), bmp.GetPixel(50, 50).ToArgb());
                Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(50, 10).ToArgb());
                Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(50, 0).ToArgb());
            }
        }

        [Fact]
        public void BackdropFollowsItsFormAndClosesWithIt()
        {
            skContainForm form = new skContainForm { StartPosition = FormStartPosition.Manual, Location = new Point(100, 100), Size = new Size(300, 200), skTransparentImage = Filled(40, 40, Color.FromArgb(128, 0, 0, 0)), skTransparentWidthOffest = 20, skTransparentHeightOffest = 30 };
            form.Show();
            form.Location = new Point(150, 120);
            form.Size = new Size(340, 220);
            skTransparentForm backdrop = Application.OpenForms.OfType<skTransparentForm>().Single();
            // Its own size (258x123) with the offsets: twice the width offset, once the height one.
            Assert.Equal(new Size(258 + 40, 123 + 30), backdrop.Size);
            Assert.Equal(new Point(150 - (backdrop.Width - 340) / 2, 120 - (backdrop.Height - 220) / 2), backdrop.Location);
            form.Close();
            Assert.Empty(Application.OpenForms.OfType<skTransparentForm>());
        }

        static string Settings { get { return Path.Combine(Folder.AppFolder, "settings.ini"); } }

        // On a fresh profile: a domain of its own whose Documents folder (Folder.DocumentFolder,
        // "<profile>\<AppName>\", the profile being HOME under Mono) is not there yet.
        static void QueueOnAFreshProfile()
        {
            string profile = Path.Combine(Path.GetTempPath(), "profile-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(profile);
            typeof(Folder).GetField("mDocFolder", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, profile + "\\" + Folder.AppName + "\\");
            try
            {
                skActionHelper helper = skActionHelper.Instance(RunType.Dev2);
                helper.AddList(new[] { "one", "two", "three" }.Select(key => new skActionItem { ActionKey = key }).ToList());
                helper.GetOrAddOrDel(0, null, null);
                AppDomain.CurrentDomain.SetData("rows", System.Xml.Linq.XDocument.Load(skPathHelper.ActionPath).Root.Elements().Count());
            }
            finally { Directory.Delete(profile, true); }
        }

        [Fact]
        public void UsageQueueIsKeptInItsXmlFileAndPostedToTheSetAddress()
        {
            AppDomain fresh = AppDomain.CreateDomain("fresh profile", null, AppDomain.CurrentDomain.SetupInformation);
            try
            {
                fresh.DoCallBack(QueueOnAFreshProfile);
                Assert.Equal(3, fresh.GetData("rows"));
            }
            finally { AppDomain.Unload(fresh); }

            File.Delete(skPathHelper.ActionPath);
            File.Delete(Settings);
            // The queue: what is added is written to the XML file, read back by a new helper and
            // taken out of it.
            skActionHelper helper = skActionHelper.Instance(RunType.Dev2);
            KeyValuePair<string, string> added = helper.AddItem(new skActionItem { ActionKey = "open" });
            // A second item in the same second, through Add, and a tick of the helper's timer
            // before the table is written: both stay queued.
            helper.Add(skActionGroup.action_main, skActionKey.None, "close");
            System.Threading.Thread.Sleep(1500);
            helper.GetOrAddOrDel(0, null, null);
            skActionHelper reader = skActionHelper.Instance(RunType.Test3);
            Dictionary<string, string> queued = reader.GetOrAddOrDel(0, null, null);
            Assert.Contains("<ActionKey>open</ActionKey>", queued[added.Key]);
            Assert.Contains("<ActionValue>close</ActionValue>", queued.Values.Last());
            reader.GetOrAddOrDel(0, null, queued);
            Assert.Empty(skActionHelper.Instance(RunType.Formal).GetOrAddOrDel(0, null, null));

            // With no address set nothing is sent: the items are queued.
            Assert.False(DeviceConnect.Instance().IsConnect);
            Assert.True(reader.PostData(new List<skActionItem> { new skActionItem { ActionKey = "offline" } }));
            Assert.Contains("<ActionKey>offline</ActionKey>", reader.GetOrAddOrDel(0, null, null).Values.Single());

            TcpListener probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            string url = "http://127.0.0.1:" + port + "/stat/";
            List<string> received = new List<string>();
            try
            {
                File.WriteAllText(Settings, "[Param]\r\nActionUrl=" + url + "\r\n");
                using (HttpListener server = new HttpListener())
                {
                    server.Prefixes.Add(url);
                    server.Start();
                    Task serving = Task.Run(() =>
                    {
                        foreach (string errMsg in new[] { "0", "1" })
                        {
                            HttpListenerContext context = server.GetContext();
                            using (StreamReader body = new StreamReader(context.Request.InputStream))
                                received.Add(context.Request.HttpMethod + " " + body.ReadToEnd());
                            byte[] reply = Encoding.UTF8.GetBytes("<Result><ErrMsg>" + errMsg + "</ErrMsg></Result>");
                            context.Response.OutputStream.Write(reply, 0, reply.Length);
                            context.Response.Close();
                        }
                    });
                    // Posted and accepted (ErrMsg 0); then refused (ErrMsg 1), and so queued again.
                    Assert.True(helper.PostData(new List<skActionItem> { new skActionItem { ActionKey = "connect" } }));
                    Assert.False(helper.PostData(new List<skActionItem> { new skActionItem { ActionKey = "refused" } }));
                    serving.Wait(5000);
                }
                Assert.StartsWith("POST ", received[0]);
                Assert.Contains("<ActionKey>connect</ActionKey>", received[0]);
                // No server answering (ErrMsg 999): queued too.
                Assert.False(helper.PostData(new List<skActionItem> { new skActionItem { ActionKey = "unreached" } }));
                string queue = string.Join("", helper.GetOrAddOrDel(0, null, null).Values);
                Assert.Contains("<ActionKey>refused</ActionKey>", queue);
                Assert.Contains("<ActionKey>unreached</ActionKey>", queue);
                Assert.DoesNotContain("<ActionKey>connect</ActionKey>", queue);
            }
            finally
            {
                File.Delete(Settings);
                File.Delete(skPathHelper.ActionPath);
            }
        }

        [Fact]
        public void AuthorizeStartUpTakesMachineKeyClockSettingsAndLogButTheLicenceCheckStaysShut()
        {
            DateTime started = DateTime.Now.AddSeconds(-1);
            try
            {
                File.WriteAllText(Settings, "[Param]\r\nExpiredMinutesOfSessionId=30\r\nExpiredDateOfVIP=2030-01-01 08:00:00\r\nIsForceUpdate=true\r\nNextCheckHours=2.5\r\nOffLineHours=4\r\n");
                RuntimeHelpers.RunClassConstructor(typeof(MyAuthorize).TypeHandle);
            }
            finally
            {
                File.Delete(Settings);
            }
            // The machine key: the first 8 characters of the system disk's serial or, where that
            // cannot be read (Mono), of the MAC address.
            string mac = Common.GetMacAddress().Replace("-", "");
            byte[] key = (byte[])typeof(MyAuthorize).GetField("KEY_8", BindingFlags.NonPublic | BindingFlags.Static).GetValue(null);
            Assert.Equal(mac.Length < 8 ? mac.PadRight(8, '0') : mac.Substring(0, 8), Encoding.UTF8.GetString(key));

            // settings.ini overrides.
            Assert.Equal(30, MyAuthorize.ServerAuthorizeInfo.SessionIdTimeout);
            Assert.Equal(new DateTime(2030, 1, 1), MyAuthorize.ExpiredDateOfVIP);
            Assert.True(MyAuthorize.IsForceUpdate);
            Assert.Equal(2.5, MyAuthorize.ServerAuthorizeInfo.NextCheckHours);
            Assert.Equal(4.0, MyAuthorize.ServerAuthorizeInfo.OffLineHours);

            // The authorize log.
            Assert.Contains(Directory.GetFiles(Path.Combine(Folder.AppFolder, "Log"), "AuthorizePro*.log"),
                f => File.GetLastWriteTime(f) >= started && File.ReadAllText(f).Contains("创建本地bak授权"));

            // The licence check stays shut: no server record, so expired and not logged in.
            Assert.True(MyAuthorize.CheckAuthIsExpire());
            Assert.True(MyAuthorize.IsTrialExpired);
            Assert.False(MyAuthorize.IsLogined);

            // The clock guard: nothing stored, so the machine clock; a local time rebases it and
            // runs on from there, a server time alone does not switch it on, "no time" is ignored.
            Assert.True(Math.Abs((MyAuthorize.UtcNow - DateTime.UtcNow).TotalSeconds) < 5);
            DateTime ahead = DateTime.UtcNow.AddDays(2);
            MyAuthorize.SetUtcNow(ahead.AddDays(5), true);
            Assert.True(Math.Abs((MyAuthorize.UtcNow - DateTime.UtcNow).TotalSeconds) < 5);
            MyAuthorize.SetUtcNow(ahead);
            MyAuthorize.SetUtcNow(DateTime.MinValue);
            System.Threading.Thread.Sleep(50);
            Assert.InRange(MyAuthorize.UtcNow, ahead.AddMilliseconds(40), ahead.AddSeconds(5));
        }
    }
}
