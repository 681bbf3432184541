using System;
using System.Diagnostics;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace BTPhone.Tests
{
    /// The start of the BTPhone program: one instance (Program), the tray form and the main window (ProcForm).
    public class StartTests
    {
        [Fact]
        public void SecondStartOfTheProgramIsRefusedAndExitsAtOnce()
        {
            string exe = typeof(ProcForm).Assembly.Location;
            MethodInfo check = typeof(ProcForm).Assembly.GetType("BTPhone.Program").GetMethod("CheckRunningInstance");
            Assert.False((bool)check.Invoke(null, new object[] { exe }));   // this process is now the running copy
            Assert.True((bool)check.Invoke(null, new object[] { exe }));

            // Main of a second copy: signals (DoSendMessage, the user32 stand-in) and exits.
            using (Process second = Process.Start(new ProcessStartInfo("mono", "\"" + exe + "\"") { UseShellExecute = false }))
            {
                bool exited = second.WaitForExit(30000);
                if (!exited) second.Kill();
                Assert.True(exited);
                Assert.Equal(0, second.ExitCode);
            }
        }

        [Fact]
        public void TrayFormShowsItsMenuAndTheMainWindowThenExitAppEndsBoth()
        {
            // In a domain of its own, so that its one message loop is the only one, as in the program
            // (Mono posts the quit of Application.Exit to the thread of the domain's first window).
            AppDomain domain = AppDomain.CreateDomain("tray", null, AppDomain.CurrentDomain.SetupInformation);
            try
            {
                domain.DoCallBack(RunTrayForm);
                Assert.Equal("shown exited", domain.GetData("result"));
            }
            finally { AppDomain.Unload(domain); }
        }

        static void RunTrayForm()
        {
            ProcForm tray = new ProcForm();
            string result = "";
            var afterShown = new System.Windows.Forms.Timer { Interval = 100 };
            afterShown.Tick += (s, e) =>
            {
                afterShown.Stop();
                if (!tray.Visible && MainForm.Instance.Visible && tray.NotifyIcon.Visible
                    && tray.NotifyIcon.ContextMenuStrip == tray.cmsBottom && tray.cmsBottom.Items.Count == 15)
                    result = "shown";
                ProcForm.ExitApp();
            };
            tray.Shown += (s, e) => afterShown.Start();
            var stop = new System.Windows.Forms.Timer { Interval = 20000 };   // ends the run if ExitApp does not
            stop.Tick += (s, e) => tray.Close();
            stop.Start();
            Application.Run(tray);
            if (tray.IsDisposed && MainForm.Instance.IsDisposed && !tray.NotifyIcon.Visible)
                result += " exited";
            AppDomain.CurrentDomain.SetData("result", result);
        }
    }
}
