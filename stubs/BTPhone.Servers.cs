// Stand-ins for the server-side pieces that part 006 (the BTPhone assembly) names and that no file
// of the repo holds: the server library's log hook (ServerTool: nothing raises it) and the relay
// server socket with its event (skWebSocketForRS, RSEvent: never connects, raises nothing).
using System;

namespace quameVik.Android
{
    public static class ServerTool
    {
        public delegate void ServerLogCallback(string log);

        public static ServerLogCallback LogCallbck;
    }

    public class skWebSocketForRS
    {
    }

    public class RSEvent : EventArgs
    {
    }
}
