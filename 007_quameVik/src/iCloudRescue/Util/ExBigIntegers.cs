/*
 * Builds non-negative BouncyCastle BigIntegers from big-endian bytes; sign 1 keeps a set top bit
 * from reading as negative.
 */
using System;
using Org.BouncyCastle.Math;

namespace iCloudRescue.Util
{
	public static class ExBigIntegers
	{
		public static BigInteger FromUnsignedByteArray(byte[] buf)
		{
			return new BigInteger(1, buf);
		}

		public static BigInteger FromUnsignedByteArray(byte[] buf, int off, int length)
		{
			byte[] array = buf;
			// Copies only for a sub-range, e.g. off 2, length 4 copies bytes 2 to 5.
			if (off != 0 || length != buf.Length)
			{
				array = new byte[length];
				Array.Copy(buf, off, array, 0, length);
			}
			return new BigInteger(1, array);
		}
	}
}
