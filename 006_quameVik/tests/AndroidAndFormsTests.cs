using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using quameVik.Android;
using quameVik.CoreFoundation;
using Xunit;

namespace BTPhone.Tests
{
    /// The jobs of 006's Android folder (MySetting, MyLog, MyTouch, MyReset) and the screen toolbar.
    public class AndroidAndFormsTests
    {
        [Fact]
        public void MySetting_KeepsTrustedDevicesAndTheLastThreeShareCodesInTheirJsonFiles()
        {
            Directory.CreateDirectory(Folder.DocumentFolder);   // the user's documents folder of the program
            string id = Guid.NewGuid().ToString();
            MySetting.TrustDevicesAdd(id, "phone");
            MySetting.TrustDevicesAdd(id, "renamed");   // a known id keeps its entry
            Assert.Equal("phone", MySetting.GetDeviceConfig().Single(t => t.UniqueId == id).Name);
            MySetting.TrustDevicesRemove(id);
            Assert.DoesNotContain(MySetting.GetDeviceConfig(), t => t.UniqueId == id);

            foreach (string code in new[] { "A", "B", "C", "D", "B" })
                MySetting.HistroyDevicesAdd(code + id, code);
            Assert.Equal(new[] { "B", "D", "C" }, MySetting.GetHistroyConfig().Select(h => h.Name));
            foreach (string code in new[] { "B", "D", "C" })
                MySetting.HistroyDevicesRemove(code + id);
        }

        [Fact]
        public void MyLog_WritesLinesOnlyWhenTestModeIsOff()
        {
            string file = Path.Combine(Folder.AppFolder, "Log", MyLog.FileNameAll);
            MyLog.IsTestMode = true;
            MyLog.Log("hidden");
            Assert.True(!File.Exists(file) || !File.ReadAllText(file).Contains(MyLog.HashString("hidden")));

            // Messages of this run: 5 from one caller, one after another, then 25 from each of two
            // threads at once. No call may block, and each caller's lines reach the file in order.
            string run = Guid.NewGuid().ToString("N");
            List<string>[] callers = new[] { "shown", "a", "b" }.Select(c => Enumerable.Range(0, c == "shown" ? 5 : 25).Select(i => c + run + i).ToList()).ToArray();
            Func<List<string>, Thread> start = list => { Thread t = new Thread(() => list.ForEach(m => MyLog.Log(m))) { IsBackground = true }; t.Start(); return t; };
            MyLog.IsTestMode = false;
            try
            {
                Assert.True(start(callers[0]).Join(10000), "one caller blocked");
                Assert.True(callers.Skip(1).Select(start).ToList().All(t => t.Join(10000)), "two callers blocked");
            }
            finally { MyLog.IsTestMode = true; }
            // Read once the writer thread has been idle for a second: under Mono a reader's open
            // handle can make the writer's next append fail, and that line is lost.
            file = Path.Combine(Folder.AppFolder, "Log", MyLog.ListFileName.Last());
            long size = -1;
            for (int i = 0; i < 30 && new FileInfo(file).Length != size; i++)
            {
                size = new FileInfo(file).Length;
                Thread.Sleep(1000);
            }
            string[] lines = File.ReadAllLines(file);
            foreach (List<string> list in callers)
                Assert.Equal(list.Select(MyLog.HashString), lines.Intersect(list.Select(MyLog.HashString)));

            // The UI callback gets each entry, an exception is logged with its details (also under
            // a title), and a file past MaxLine lines rolls over to the next number each time.
            List<string> seen = new List<string>();
            FieldInfo callback = typeof(MyLog).GetField("EventLogCallback", BindingFlags.NonPublic | BindingFlags.Static);
            callback.SetValue(null, new EventHandler<LogEventArgs>((s, e) => { lock (seen) seen.Add(e.Msg); }));
            int maxLine = MyLog.MaxLine;
            MyLog.IsTestMode = false;
            MyLog.MaxLine = 1;
            try
            {
                foreach (Action log in new Action[] { () => MyLog.LogException(new Exception("a" + run)), () => MyLog.LogException(new Exception("b" + run), "Save"),
                    () => MyLog.LogException(new Exception("c" + run), "Save"), () => MyLog.Log("d" + run), () => MyLog.Log("e" + run), () => MyLog.Log("f" + run) })
                {
                    log();
                    Thread.Sleep(300);
                }
                for (int i = 0; i < 50 && seen.Count < 6; i++)
                    Thread.Sleep(100);
                Thread.Sleep(500);
            }
            finally { MyLog.IsTestMode = true; MyLog.MaxLine = maxLine; callback.SetValue(null, null); }
            Assert.Contains(MyLog.HashString("出错：" + new Exception("a" + run)), seen);
            Assert.Equal(6, seen.Distinct().Count());
            Assert.True(File.ReadAllLines(Path.Combine(Folder.AppFolder, "Log", MyLog.ListFileName.Last())).Length <= 2);

            // Log files older than the days to keep are deleted, with or without a number.
            string dir = Path.Combine(Path.GetTempPath(), run);
            string today = "log-all-" + DateTime.Now.ToString("yyyyMMdd") + "_1.txt";
            Directory.CreateDirectory(dir);
            foreach (string name in new[] { "log-all-20200101.txt", "log-rtc-20200101_1.txt", today })
                File.WriteAllText(Path.Combine(dir, name), "");
            MyLog.ClearOldLog(dir);
            Assert.Equal(new[] { today }, Directory.GetFiles(dir).Select(Path.GetFileName));
            Directory.Delete(dir, true);
        }

        [Fact]
        public void MyTouch_BuildsTheNineBytePacket()
        {
            Assert.Equal(new byte[] { 0, 0, 5, 3, 6, 1, 2, 3, 4 }, MyTouch.GetTouch((skTouchType)3, 0x01020304));
        }

        [Fact]
        public void MyReset_ReleasesTheWaiterOfItsNameOnly()
        {
            new Thread(() => { Thread.Sleep(100); MyReset.Set("job", "a"); }).Start();
            Assert.True(MyReset.WaitOne("job", "a", 5));
            Assert.False(MyReset.WaitOne("job", "b", 0.2));
            // One Set releases one wait: the next wait on that name waits again.
            Assert.False(MyReset.WaitOne("job", "a", 0.2));
        }

        static void Raise(Control control, string method, EventArgs e)
        {
            typeof(Control).GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(control, new object[] { e });
        }

        [Fact]
        public void ScreenToolBar_ShowsHidesDragsAndRaisesTheMicrophoneAndVoiceOperations()
        {
            using (frmScreenToolBar bar = new frmScreenToolBar())
            {
                List<ScreenOperate> raised = new List<ScreenOperate>();
                bar.ScreenEventCallBack += raised.Add;
                bar.Location = new System.Drawing.Point(100, 100);
                bar.ShowBar();
                Assert.True(bar.Visible && bar.TopMost);

                Control handle = bar.Controls.Find("btnToolbar", true).Single();
                Raise(handle, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0));
                Raise(handle, "OnMouseMove", new MouseEventArgs(MouseButtons.Left, 0, 25, 15, 0));
                Raise(handle, "OnMouseUp", new MouseEventArgs(MouseButtons.Left, 1, 25, 15, 0));
                Raise(handle, "OnMouseMove", new MouseEventArgs(MouseButtons.None, 0, 60, 60, 0));
                Assert.Equal(new System.Drawing.Point(120, 110), bar.Location);

                ((quameVik.CoreModule.skButton)bar.Controls.Find("btnMicrophone", true).Single()).PerformClick();
                ((quameVik.CoreModule.skButton)bar.Controls.Find("btnMicrophone", true).Single()).PerformClick();
                bar.VoiceStatusHandle(true, false);   // the phone's own state: no command back
                bar.VoiceStatusHandle(true);          // no change: no command
                ((quameVik.CoreModule.skButton)bar.Controls.Find("btnVoice", true).Single()).PerformClick();
                Assert.Equal(new[] { ScreenOperate.ResumeMicrophone, ScreenOperate.PauseMicrophone, ScreenOperate.PauseAudio }, raised.ToArray());

                int right = Screen.PrimaryScreen.Bounds.Width;
                bar.Location = new System.Drawing.Point(right - 5, 50);
                bar.HideBar();
                Assert.False(bar.Visible);
                Assert.Equal(right - bar.Width - 10, bar.Location.X);
            }
        }
    }
}
