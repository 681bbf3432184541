namespace quameVik.Android
{
    /// <summary>
    /// Named wait and signal by reset type and key, as MyLog calls it: the events of MyReset.
    /// </summary>
    public static class ResetDataCenter
    {
        public static void Reset(ResetType type, string key)
        {
            MyReset.GetOrSet(type, key).Reset();
        }

        public static bool WaitOne(ResetType type, string key, double timeoutAsSecond = 0d)
        {
            var item = MyReset.GetOrSet(type, key, "", timeoutAsSecond);
            if (timeoutAsSecond > 0)
                return item.WaitOne(System.TimeSpan.FromSeconds(timeoutAsSecond));
            return item.WaitOne();
        }

        public static void Set(ResetType type, string key)
        {
            MyReset.GetOrSet(type, key).Set();
        }
    }
}
