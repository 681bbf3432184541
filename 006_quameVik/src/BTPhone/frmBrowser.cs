using quameVik.CoreModule;

namespace BTPhone
{
    /// <summary>
    /// The browser window that the screen toolbar opens in one of two modes (btnBaidu: true,
    /// btnTouBing: false). It shows no page.
    /// </summary>
    public class frmBrowser : skForm
    {
        private readonly bool mMode;

        public frmBrowser(bool mode)
        {
            mMode = mode;
        }
    }
}
