/*
 * Renders a string as a QR code Image via QRCoder; the size parameter defaults to 7.
 */
using System.Drawing;
using System.Runtime.CompilerServices;
using QRCoder;

namespace quameVik.Android
{
	public class MyRS
	{
		[MethodImpl(MethodImplOptions.NoInlining)]
		public static Image GetQRCode(string strContent, int intPixelsPerMudel = 7)
		{
			return null;
		}
	}
}
