using System.Windows.Forms;

namespace quameVik.CoreModule
{
    /// <summary>
    /// Cancellable event data that carries a window message to handlers.
    /// </summary>
    public class WinMsg : System.ComponentModel.CancelEventArgs
    {
		public Message m { get; set; }

        public WinMsg(Message msg)
        {
            m = msg;
        }

        /// <summary>
        /// A message with no window, such as a system command the form asks its handlers to run.
        /// </summary>
        public WinMsg(int msg, System.IntPtr wParam)
        {
            m = Message.Create(System.IntPtr.Zero, msg, wParam, System.IntPtr.Zero);
        }
      
    }
}
