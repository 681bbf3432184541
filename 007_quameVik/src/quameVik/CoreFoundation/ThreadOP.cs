namespace quameVik.CoreFoundation
{
    /// <summary>
    /// What ThreadMgr does with a named thread.
    /// </summary>
    public enum ThreadOP
    {
        None,
        Start,
        Stop
    }
}
