using System.Windows.Forms;

namespace quameVik.CoreModule
{
    // sk controls that BTPhone's windows hold and that no file of the first commit declares; the
    // windows only keep them in fields.

    /// <summary>
    /// The skinned context menu (ProcForm's tray menu).
    /// </summary>
    public class skContextMenuStrip : ContextMenuStrip
    {
    }

    /// <summary>
    /// One entry of the history dropdown (frmHistroy).
    /// </summary>
    public class skHistroyItem : Control
    {
    }

    /// <summary>
    /// One entry of the login menu (frmLoginMenu).
    /// </summary>
    public class skLoginMenuItem : Control
    {
    }

    /// <summary>
    /// Text alignment inside a table cell.
    /// </summary>
    public enum skStringAlignment
    {
        Near,
        Center,
        Far
    }
}
