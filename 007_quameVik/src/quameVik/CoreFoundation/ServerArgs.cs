using System;

namespace quameVik.CoreFoundation
{
    /// <summary>
    /// Serializable lets these event arguments be copied by binary serialization across boundaries
    /// such as app domains.
    /// </summary>
    [Serializable]
    public class ServerArgs : EventArgs
    {
        // Fields
        public int Code;
        
        /// <summary>
        /// Msg and Message are separate fields, and setting one never fills the other.
        /// </summary>
        public string Msg;
        
        public string Message;
    }
}
