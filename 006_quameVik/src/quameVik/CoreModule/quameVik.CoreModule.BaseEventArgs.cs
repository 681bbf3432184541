/*
 * Carries data for MyAirPlay's AdbError event: a list of processes and a KillProcess flag. Both
 * are public fields that start as null and false until the sender sets them.
 */
using System;
using System.Runtime.CompilerServices;

namespace quameVik.CoreModule
{
    public class AdbEventArgs : EventArgs
    {
        public System.Collections.Generic.List<System.Diagnostics.Process> ListProcess;

        public bool KillProcess;

        [MethodImpl(MethodImplOptions.NoInlining)]
        public AdbEventArgs()
        {
        }

        static AdbEventArgs()
        {
            clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.v9ZQY6KoVGu();
        }
    }
}
