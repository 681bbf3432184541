using System;

namespace quameVik.CoreFoundation
{
    /// <summary>
    /// This type derives straight from EventArgs, not from ServerArgs, so it cannot be passed where
    /// a ServerArgs is expected.
    /// </summary>
    [Serializable]
    public class ServerExtraArgs<T1, T2> : EventArgs
    {
        // Fields
        public int Code;
        
        public string Msg;
        
        public T1 Data;
        
        public T2 Extra;
    }

}
