/*
 * Holds a push result: its code, a count and a new public key.
 */
using quameVik.CoreFoundation;
using quameVik.CoreModule;
using System.Net.Sockets;

namespace quameVik.Android
{
    public class PushArgs
    {
        public PushCode ret;
        public int subCount;
        public string new_pubkey;
    }
}
