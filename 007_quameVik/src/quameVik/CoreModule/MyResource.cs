/*
 * Central access to embedded images, icons, raw data and XML text. The static constructor finds a
 * generated Properties.Resources type and wraps it in the ResourceManager kept in rm. Dictionaries
 * hold images, icons, data and XML text by name, with separate lock objects for images, icons and
 * XML data.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Resources;
using System.Reflection;
using quameVik.CoreFoundation;

namespace quameVik.CoreModule
{
    public static class MyResource
    {
        static object lockForImage = new object();

        static object lockForIcon = new object();

        static object lockForXmlData = new object();

        static Dictionary<String, Image> images = new Dictionary<string, Image>();

        static Dictionary<String, byte[]> datas = new Dictionary<string, byte[]>();

        static Dictionary<String, Icon> icons = new Dictionary<string, Icon>();

        static Dictionary<String, String> xmlDatas = new Dictionary<string, string>();

        /// <summary>
        /// Null until the static constructor finds a resource type, and stays null if none of the
        /// candidate names resolve.
        /// </summary>
        static ResourceManager rm = null;

        public static Image SortAscending
        {
            get 
            {
                return null;
            }
        }

        public static Image SortDescending
        {
            get 
            {
                return null;
            }
        }

        static MyResource()
        {
            try
            {
                // For this namespace the first candidate is
                // quameVik.CoreModule.Properties.Resources. Type.GetType with a name that has no
                // assembly part searches only the calling assembly and mscorlib, so the fallbacks
                // are tried in order until one resolves.
                string nameSpace = typeof(MyResource).Namespace;
                Type resourceType = Type.GetType(string.Format("{0}.Properties.Resources", nameSpace));
                if (resourceType == null)
                {
                    resourceType = Type.GetType("quameVik.AppUnion.Properties.Resources");
                    if (resourceType == null)
                    {
                        resourceType = Type.GetType("BTPhone.Properties.Resources");
                        if (resourceType == null)
                        {
                            resourceType = Type.GetType("quameVik.Android.Properties.Resources");
                        }
                    }
                }
                // If every lookup returned null, resourceType.Assembly throws
                // NullReferenceException here; the catch below logs it and rm stays null.
                Common.Log("MyResource:使用该类所在的程序集中的内嵌资源，请尝试清理解决方案后重新生成!" + resourceType.Assembly.FullName, true);

                // ResourceManager(Type) uses the type's full name and assembly to locate the
                // embedded .resources data.
                rm = new System.Resources.ResourceManager(resourceType);
            }
            catch (Exception ex1)
            {
                Common.LogException(ex1, "MyResource:指定的资源名:" + typeof(MyResource).FullName);
            }
        }

        public static string GetImagePath(string resName, string resDir = "")
        {
            return null;
        }

        public static Image GetImage(string resName, RotateFlipType rotateFlipType = RotateFlipType.RotateNoneFlipNone, bool onlyFromResource = false)
        {
            return null;
        }

        public static Image GetImage(string resName, string dirResource, bool onlyFromResource = false)
        {
            return null;
        }

        private static Image LoadImageFrom(string resName, Image img, RotateFlipType rotateFlipType = RotateFlipType.RotateNoneFlipNone, bool onlyFromResource = false)
        {
            return null;
        }

        public static Image GetImageByIndex(string resName, int index, int totalCount ,bool isHorizontal = true)
        {
            return null;
        }

        public static byte[] GetData(string filePath, bool onlyFromResource = false)
        {
            return null;
        }

        public static Icon GetIcon(string iconPath, bool onlyFromResource = false)
        {
            return null;
        }
    }
}
