using System;

namespace quameVik.CoreFoundation
{
    /// <summary>
    /// Data adds a typed payload, while Code, Msg and Message come from the base class.
    /// </summary>
    [Serializable]
    public class ServerArgs<T> : ServerArgs
    {
        // Fields
        public T Data;
    }
}
