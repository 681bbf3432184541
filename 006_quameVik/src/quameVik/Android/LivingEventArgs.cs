/*
 * Event data that pairs a LivingStep with error text. A new instance starts at LivingStep.None
 * with an empty message.
 */
namespace quameVik.Android
{
    using System;

    public class LivingEventArgs : EventArgs
    {
        private LivingStep _step = LivingStep.None;

        private string _errMsg = string.Empty;

        public LivingStep Step
        {
            get { return _step; }
            set { _step = value; }
        }

        public string ErrMsg
        {
            get { return _errMsg; }
            set { _errMsg = value; }
        }

        public LivingEventArgs()
            : base()
        {
        }
    }
}
