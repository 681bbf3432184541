using System;
using System.Collections.Generic;
using System.Threading;

namespace quameVik.Android
{
public class MyReset
{
    protected static object mLockerReset = new object();
    /// <summary>
    /// Events live for the whole process; entries are created on demand and never removed.
    /// </summary>
    protected static Dictionary<string, EventWaitHandle> mDictReset = new Dictionary<string, EventWaitHandle>();

    public static EventWaitHandle GetOrSet(ResetType type, string groupKey, string itemKey = "", double timeoutAsSecond = 0d)
    {
        // The key joins group and item with an underscore, so "A" with "" becomes "A_", distinct
        // from "A" with "x".
        string key = $"{groupKey}_{itemKey}";
        lock (mLockerReset)
        {
            EventWaitHandle item;
            if (mDictReset.TryGetValue(key, out item) == false)
            {
                item = new EventWaitHandle(false, type == ResetType.AutoResetEvent ? EventResetMode.AutoReset : EventResetMode.ManualReset);
                mDictReset[key] = item;
            }
            return item;
        }
    }

    protected static void Dispose(EventWaitHandle item)
    {
        if (item == null)
            return;
        try
        {
            item.Dispose();
        }
        catch (Exception ex)
        {
            MyLog.LogException(ex);
        }
    }

    public static bool WaitOne(string groupKey, string itemKey = "", double timeoutAsSecond = 0d)
    {
        var item = GetOrSet(ResetType.AutoResetEvent, groupKey, itemKey, timeoutAsSecond);
        // A positive timeout waits that many seconds and returns false on expiry; zero or negative
        // waits without limit.
        if (timeoutAsSecond > 0)
            return item.WaitOne(TimeSpan.FromSeconds(timeoutAsSecond));
        return item.WaitOne();
    }

    public static void Set(string groupKey, string itemKey = "")
    {
        // Creates the event if missing, so a Set before any WaitOne is kept and releases the next
        // waiter.
        var item = GetOrSet(ResetType.AutoResetEvent, groupKey, itemKey);
        item.Set();
    }
}
}
