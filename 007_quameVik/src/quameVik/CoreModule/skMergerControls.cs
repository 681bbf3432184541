using quameVik.CoreModule;
using System.Drawing.Imaging;
using System.Windows.Forms;

namespace quameVik.CoreModule
{
    /// <summary>
    /// 纯绘制，建RadioButton and CheckBox
    /// </summary>
    public class skRadioButton : skButton
    {
        /// <summary>
        /// Adds no behaviour; all drawing and state come from skButton.
        /// </summary>
        public skRadioButton()
        {
            
        }
    }

    /// <summary>
    /// 纯绘制，建RadioButton and CheckBox
    /// </summary>
    public class skCheckBox : skButton
    {
        /// <summary>
        /// Like skRadioButton, this is an skButton with no added members.
        /// </summary>
        public skCheckBox()
        {
            
        }
    }
}
