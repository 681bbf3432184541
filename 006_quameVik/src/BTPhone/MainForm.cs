using quameVik.CoreModule;

namespace BTPhone
{
    /// <summary>
    /// The program's main window, as frmScript, frmLinker and frmScreenToolBar name it: the last
    /// one made is Instance.
    /// </summary>
    public class MainForm : skForm
    {
        public static MainForm Instance { get; private set; }

        public MainForm()
        {
            Instance = this;
        }
    }
}
