namespace quameVik.CoreFoundation
{
    /// <summary>
    /// Window message codes.
    /// </summary>
    public static class Win32Const
    {
        /// <summary>WM_COPYDATA: another process passes a COPYDATASTRUCT.</summary>
        public const int WM_COPYDATA = 0x004A;
    }
}
