namespace quameVik.CoreModule
{
    public static class skActionCallBack
    {
        /// <summary>
        /// Called when queued statistics have been posted.
        /// </summary>
        public static System.EventHandler ActionPostCount;
    }
}
