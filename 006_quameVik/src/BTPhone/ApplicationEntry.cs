using System.Diagnostics;

namespace BTPhone
{
    /// <summary>
    /// Ends the program's helper processes before the live update (part 003) starts LiveUpdate.exe
    /// to replace the program's files. Each ends every process of its name (the member's own:
    /// Server, FlashHelper, FindDataHelper) and waits for it; a process it may not end throws.
    /// </summary>
    public static class ApplicationEntry
    {
        public static void KillServer()
        {
            KillProcess("Server");
        }

        public static void KillFlashHelper()
        {
            KillProcess("FlashHelper");
        }

        public static void KillFindDataHelper()
        {
            KillProcess("FindDataHelper");
        }

        private static void KillProcess(string processName)
        {
            foreach (Process process in Process.GetProcessesByName(processName))
            {
                process.Kill();
                process.WaitForExit(5000);
            }
        }
    }
}
