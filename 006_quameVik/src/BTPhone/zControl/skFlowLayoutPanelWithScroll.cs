using quameVik.CoreModule;

namespace BTPhone.zControl
{
    /// <summary>
    /// The flow panels of frmSetting, frmSwitchScreen and frmHistroy, with a vertical or a
    /// horizontal scroll.
    /// </summary>
    public class skFlowLayoutPanelWithScroll : skFlowLayoutPanel
    {
    }

    public class skFlowLayoutPanelWithHScroll : skFlowLayoutPanel
    {
    }
}
