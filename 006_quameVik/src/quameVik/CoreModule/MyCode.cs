/*
 * Converts input keys between encodings: Windows Forms key codes to scan codes, PS/2 set 1 scan
 * codes to HID usage bytes, and keys plus shift state to Android key codes. As shown, every input
 * maps to 0 or a newly constructed AndroidKeyCode.
 */
#region Using directives
using System.Windows.Forms;



using quameVik.Android;
using quameVik.CoreUtility;
#endregion
namespace quameVik.CoreModule
{
    public class MyCode
    {


        public static uint GetScanCode(Keys keyCode)
        {

            return 0;

        }


        public static byte GetHidUsageFromPs2Set1(int ps2Set1ScanCode)
        {

            return 0;


        }

        public static AndroidKeyCode GetAndroidKeyCode(Keys keyCode, bool isShitDown)
        {

            return new AndroidKeyCode();

        }



    }
}
