using System.Windows.Forms;

namespace quameVik.CoreModule
{
    /// <summary>
    /// Cancellable event data that carries a window message to handlers.
    /// </summary>
    public class WinMsg : System.ComponentModel.CancelEventArgs
    {
		public Message m { get; set; }
      
    }
}
