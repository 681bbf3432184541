/*
 * Starts the Windows Forms application as a single instance: a named mutex decides whether this
 * process runs the main form or exits at once.
 */
using System;
using System.Windows.Forms;
using iWechatAssistant;

namespace Startup
{
    static class Program
    {
        /// <summary>
        /// 应用程序的主入口点。
        /// </summary>
        [STAThread]
        static void Main()
        {
            bool createdNew;
            // Passing true asks for initial ownership; createdNew is false when a mutex with this
            // name already exists, which sends control to Application.Exit.
            System.Threading.Mutex mutex = new System.Threading.Mutex(true, "SINGLE_INSTANCE_MUTEX_PLACEHOLDER", out createdNew);
            if (createdNew)
            {
                Application.EnableVisualStyles();
                Application.SetCompatibleTextRenderingDefault(false);
                App.RuntimeBootstrap.AssemblyBootstrap.TriggerInit();
                Application.Run(new MainForm());
                mutex.ReleaseMutex();
                return;
            }
            Application.Exit();
        }
    }
}
