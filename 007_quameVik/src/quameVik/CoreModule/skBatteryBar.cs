/*
 * Draws a battery-style progress bar on top of skProgressBar and adds an optional charging icon
 * with its own image, display state, size and drawing rectangle. The constructor switches the base
 * drawing mode to drawImageBoth and sets defaults before sizing the icon. skValue, DrawBackground
 * and OnPaint override the base bar's members.
 */
using quameVik.CoreModule;
using System.Drawing;
using System.Windows.Forms;


namespace quameVik.CoreModule
{
    /// <summary>
    /// 自定义进度条
    /// </summary>
    public class skBatteryBar : skProgressBar
    {

        protected bool mShowIconCharging;
        /// <summary>
        /// 显示充电符号
        /// </summary>
        public bool skShowIconCharging
        {
            get 
            {
                return true;
            }
            set 
            {
                
            }
        }

        protected Image mIconCharging;
        /// <summary>
        /// 充电图标
        /// </summary>
        public Image skIconCharging
        {
            get 
            { 
                return null;
            }
            set
            {
            }
        }
        protected skImageState mIconChargingState;
        /// <summary>
        /// 充电图标的显示状态
        /// </summary>
        public skImageState skIconChargingState
        {
            get 
            { 
                return default(skImageState);
            }
            set 
            {
            }
        }

        protected Size mIconChargingSize;
        public Size skIconChargingSize
        {
            get 
            { 
                return Size.Empty;
            }
            set 
            {
            }
        }
        protected Rectangle mIconChargingRect;

        public skBatteryBar()
        {
            // type is a member inherited from skProgressBar; it is assigned first so the base
            // drawing mode is fixed for this subclass.
            type = skProgressBarType.drawImageBoth;
            // The charging icon starts hidden, with ImageAndText as its display state.
            // SetIconChargingSize is called only after these fields are set, so it works from the
            // final defaults.
            mShowIconCharging = false;

            mIconChargingState = skImageState.ImageAndText;
            SetIconChargingSize();
        }

        private void SetIconChargingSize()
        {
        }

        public override double skValue
        {
            get
            {
                return 0;
            }
            set
            {
            }
        }

        protected override void DrawBackground(Graphics g, Rectangle rect)
        {
        }

        protected override void OnPaint(PaintEventArgs e)
        {
        }

    }
}
