using System.Collections.Generic;
using System.Windows.Forms;
using quameVik.Android;

namespace quameVik.CoreModule
{
    /// <summary>
    /// 编码转换
    /// </summary>
    public class MyCode
    {
        /// <summary>
        /// 获取按键列表
        /// </summary>
        /// <param name="c"></param>
        /// <returns></returns>
        public static List<Keys> GetKeyListFromChar(char c)
        {
            // A single character can need several keys, such as a modifier plus a key, which is
            // why this returns a list.
            return null;
        }
        /// <summary>
        /// 获取按键
        /// </summary>
        /// <param name="c"></param>
        /// <returns></returns>
        public static Keys GetKeyDataFromChar(char c)
        {
            // Always returns Keys.Back, whatever the character.
            return Keys.Back;
        }

        #region Mac 按键

        /// <summary>
        /// Windows消息转换为Mac按键码
        /// </summary>
        /// <param name="keyCode"></param>
        /// <returns></returns>
        public static ushort GetCGKeyCode(Keys keyCode)
        {
            // Always returns 0, so every key maps to the same Mac code.
            return 0;
        }

        #endregion

        #region PC OpenGL 密钥

        public static uint GetScanCode(Keys keyCode)
        {
            // Always returns 0 for any key.
            return 0;
        }
        /// <summary>
        /// Takes a PS/2 set 1 scan code and returns a HID usage byte; this body always returns 0.
        /// </summary>
        public static byte GetHidUsageFromPs2Set1(int ps2Set1ScanCode)
        {
            return 0;
        }
        #endregion

        #region Android 按键
        /// <summary>
        /// 获取安卓按键对象列表
        /// </summary>
        /// <param name="keyCode"></param>
        /// <param name="isShitDown"></param>
        /// <returns></returns>
        public static AndroidKeyCode GetAndroidKeyCode(Keys keyCode, bool isShitDown)
        {
            // Always returns null, so callers must handle a missing key code.
            return null;
        }
        #endregion
    }
}
