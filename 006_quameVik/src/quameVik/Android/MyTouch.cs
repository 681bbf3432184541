using System;
using System.Collections.Generic;

namespace quameVik.Android
{
    public class MyTouch
    {
        #region IntToArByte
        /// <summary>
        /// Big-endian: the most significant byte comes first. E.g. 0x01020304 gives 01 02 03 04. A
        /// lenBytes under 4 keeps only the low bytes.
        /// </summary>
        public static byte[] IntToArByte(int intValue, int lenBytes= 4)
        {
            byte[] bytes = new byte[lenBytes];
            for (int i = 0; i < lenBytes; ++i)
            {
                bytes[lenBytes - 1 - i] = (byte)((intValue >> (i * 8)) & 0xFF);
            }
            return bytes;
        }
        #endregion

        /// <summary>
        /// Builds a fixed 9-byte packet: two zero bytes, the length byte, the type, a second length
        /// byte, then the value as 4 big-endian bytes.
        /// </summary>
        public static byte[] GetTouch(skTouchType type, int value)
        {
            byte[] arrTouch = new byte[5 + 4];
            arrTouch[0] = 0;
            arrTouch[1] = 0;
            arrTouch[2] = 5;//len
            arrTouch[3] = (byte)type;//type_type
            arrTouch[4] = 6;//len
            var bytes = IntToArByte(value);
            bytes.CopyTo(arrTouch, 5);
            return arrTouch;
        }
    }
}
