/*
 * Holds descriptive data for one Android device as public fields with no logic: name and build
 * strings, an SDK level, and screen width, height and rotation. Unset strings stay null and unset
 * numbers stay 0.
 */
using System.Runtime.CompilerServices;

namespace quameVik.CoreModule
{
	public class AndroidDeviceInfo
	{
		public string deviceName;

		public string PRODUCT;

		public string ID;

		public int SDK_INT;

		public string Language;

		public string BRAND;

		public string FINGERPRINT;

		public string MANUFACTURER;
        public int width;
        public int height;
        public int rotation;
        [MethodImpl(MethodImplOptions.NoInlining)]
		public AndroidDeviceInfo()
		{
		}

		static AndroidDeviceInfo()
		{
			clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.v9ZQY6KoVGu();
		}
	}
}
