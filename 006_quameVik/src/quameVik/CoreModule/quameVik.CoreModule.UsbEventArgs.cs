/*
 * Event data for MyAirPlay's UsbDeviceReading event: a success flag, a message and the
 * AirPlayDevice concerned. All three are public fields that default to false, null and null.
 */
using System;
using System.Runtime.CompilerServices;

namespace quameVik.CoreModule
{
    public class UsbDeviceArgs : EventArgs
    {
        public bool Result;

        public string Msg;

        public AirPlayDevice Device;

        [MethodImpl(MethodImplOptions.NoInlining)]
        public UsbDeviceArgs()
        {
        }

        static UsbDeviceArgs()
        {
            clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.v9ZQY6KoVGu();
        }
    }
}
