using quameVik;
using System.Diagnostics;


namespace quameVik.Device
{
    /// <summary>
    /// DebuggerBrowsable Never hides the backing fields in the debugger, which shows only the M, W
    /// and H properties.
    /// </summary>
    public class AppleDevice
    {
        // Fields
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _m;
        
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int _w;
        
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int _h;
        
        // Properties
        public string M
        {
            get
            {
                return _m;
            }
            set
            {
                _m = value;
            }
        }
        
        /// <summary>
        /// W and H take any int unchecked, including zero and negative values.
        /// </summary>
        public int W
        {
            get
            {
                return _w;
            }
            set
            {
                _w = value;
            }
        }
        
        public int H
        {
            get
            {
                return _h;
            }
            set
            {
                _h = value;
            }
        }
    }
}
