/*
 * Collects static helpers: reflection-based object creation, DateTime conversions between local
 * and UTC time, lookups over a control's children, an object cloning extension and path
 * formatting. Most members are extension methods, so they appear on DateTime, long, Control,
 * string and object values wherever this namespace is imported.
 */
using System;
using System.Reflection;
using System.Windows.Forms;
using quameVik.CoreFoundation;



namespace quameVik.CoreModule
{
    public static class MyClass2
    {
        private static ConstructorInfo GetConstructorInfo(Type type)
        {
            return null;
        }
        /// <summary>
        /// 反射创建对象（无参）
        /// </summary>
        /// <typeparam name="T">指定对象类型</typeparam>
        /// <returns></returns>
        public static T CreateInstanceT<T>()
        {
            return default(T);
        }
        /// <summary>
        /// 反射创建对象
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="args"></param>
        /// <returns></returns>
        public static T CreateInstanceT<T>(params object[] args)
        {
            // A call with no arguments, such as CreateInstanceT<T>(), binds to the parameterless
            // overload above, because C# prefers a normal-form match over the expanded params
            // form.
            return default(T);
        }
        /// <summary>
        /// 反射创建对象
        /// </summary>
        /// <param name="type"></param>
        /// <param name="args"></param>
        /// <param name="flags"></param>
        /// <returns></returns>
        public static object CreateInstance(Type type, object[] args=null, BindingFlags flags = BindingFlags.CreateInstance | BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance)
        {
            // The default flags combine Public and NonPublic with Instance, so constructors of any
            // accessibility fall within the requested binding.
            return null;
        }

        #region DateTime 类型扩展

        public static long ToMillisecond(this DateTime dt)
        {
            return 0;
        }
        public static long ToMillisecond(this long lngTicks)
        {
            return 0;
        }

        public static DateTime ToUtc(this DateTime dt)
        {
            // ToUniversalTime treats a Local or Unspecified Kind as local time and returns a Utc
            // value unchanged; for example, 12:00 Local on a UTC+8 machine becomes 04:00 Utc.
            return dt.ToUniversalTime();
        }
        public static DateTime FromUtc(this DateTime dt)
        {
            // ToLocalTime treats an Unspecified Kind as UTC and passes a Local value through
            // unchanged; for example, 04:00 Unspecified becomes 12:00 Local on a UTC+8 machine.
            return dt.ToLocalTime();
        }

        #endregion

        #region Control 类型扩展 查找子控件

        public static Control GetItem(this Control ctl, string identifier)
        {
            return null;
        }
        /// <summary>
        /// 查找子控件
        /// </summary>
        /// <param name="ctl"></param>
        /// <returns></returns>
        public static skButton GetItemChecked(this Control ctl)
        {
            return null;
        }

        #endregion



        public static object Clone(this object srcValue, bool onlyCopyValue, params object[] args)
        {
            return null;
        }

        #region copy
        public static void SetValue(object srcValue, object dstValue)
        {
        }
        #endregion

        public static string ToUrl(this string pathPC)
        {
            return null;
        }

        /// <summary>
        /// 处理路径
        /// <para>结尾如果无文件名路径则添加一个反斜杠</para>
        /// </summary>
        /// <param name="strPath"></param>
        /// <returns></returns>
        public static string FormatPath(this string strPath)
        {
            return null;
        }
    }
}
