// Stand-in for an outside Chromium browser control (part 008's chat page runs in it). It shows no
// page and runs no script: it keeps each script it is given, in order, so callers can be checked.
using System.Collections.Generic;
using System.Windows.Forms;

namespace quameVik.CoreCefSharp
{
    public class CefWebBrowser : Control
    {
        /// <summary>
        /// Path of the local chat page; empty until the program sets it.
        /// </summary>
        public static string LocalWebPagePath = string.Empty;

        /// <summary>
        /// The scripts given to executejavalistorcomplex, oldest first.
        /// </summary>
        public readonly List<string> Scripts = new List<string>();

        public virtual void executejavalistorcomplex(string script)
        {
            Scripts.Add(script);
        }
    }
}
