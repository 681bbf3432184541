using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace quameVik.Android
{
public class LivingArgs : EventArgs
{
    public string LivingID;

}
#if LEFT_OUT // MyLiving: holds LivingClient objects, and LivingClient stays out of the build (README)
public class MyLiving
{

    /// <summary>
    /// Explicit add/remove accessors over a private static delegate, so subscribers stay registered
    /// for the life of the process until they remove themselves.
    /// </summary>
    public static event EventHandler<LivingArgs> LivingCallback
    {
        add
        {
            eventLivingCallback += value;
        }
        remove
        {
            eventLivingCallback -= value;
        }
    }
    private static EventHandler<LivingArgs> eventLivingCallback;

    public static string LivingUrlHost = "ws://127.0.0.1:25220";
    public static string LivingUrlWss = "ws://127.0.0.1:25266";
    public static string LivintUrlOrigin = "ws://127.0.0.1:25334";

    static string CurrentLivingID = string.Empty;
    static object LockerLiving = new object();
    static Dictionary<string, LivingClient> DictLiving = new Dictionary<string, LivingClient>();

   /// <summary>
   /// The startup folder of the executable serves as the default living ID.
   /// </summary>
   public static string DefaultLivingID
    {
        get
        {
            return Application.StartupPath;
        }
    }

    public static LivingClient GetLivingClient(string livingID)
    {
        return null;
    }


    /// <summary>
    /// Disposes every registered client, then empties the registry, all under the registry lock.
    /// </summary>
    public static void DisposeAll()
    {
        lock (LockerLiving)
        {
            // Iterates a snapshot so the dictionary is not enumerated while clients are being
            // disposed.
            foreach (var client in DictLiving.Values.ToList())
            {
                client.Dispose();
            }
            DictLiving.Clear();
        }
    }
}
#endif
}
