/*
 * Extends skCellProgressBar into a battery-style bar with charging-icon settings for visibility,
 * image, image state and size. Its properties return fixed values and discard assignments. Its
 * overrides of skValue, DrawBackground and OnPaint(Graphics) have empty bodies and do not call
 * base, so the progress bar's own implementations are not reached through this type.
 */
using System.Windows.Forms;
using System.Drawing;

namespace quameVik.CoreModule
{
    public class skCellBatteryBar : skCellProgressBar
    {
        protected bool mShowIconCharging = false;
        protected Image mIconCharging;
        protected skImageState mIconChargingState = skImageState.Normal;
        protected Size mIconChargingSize = new Size(0, 0);
        protected Rectangle mIconChargingRect = new Rectangle(0, 0, 0, 0);

        /// <summary>
        /// Reads true even though mShowIconCharging starts as false.
        /// </summary>
        public bool skShowIconCharging {
            get { return true; }
            set
            {
                
            }
        }
        public Image skIconCharging {
            get { return null; }
            set
            {
            }
        }
        public skImageState skIconChargingState {
            get { return default(skImageState); }
            set
            {
                
            }
        }
        public Size skIconChargingSize {
            get { return default(Size); }
            set
            {

            }
        }

        public skCellBatteryBar()
        {
        }
        /// <summary>
        /// Private parameterless OnPaint, separate from the public OnPaint(Graphics) override
        /// below; it has no body.
        /// </summary>
        private void OnPaint()
        {
        }
        /// <summary>
        /// Always reads 0, because the 0f literal is widened to double and the assigned value is
        /// discarded.
        /// </summary>
        public override double skValue {
            get{ return 0f; }
            set {}
        }

        public override void DrawBackground(Graphics g)
        {
        }

        public override void OnPaint(Graphics g)
        {
        }
    }
}
