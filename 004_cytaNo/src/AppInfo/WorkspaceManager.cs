/*
 * Resolves where the application installs and runs, and which run type and language it uses, then
 * derives and creates the per-user, working and run-type folders the rest of the program reads
 * through static getters. The static constructor fixes the base directory first, then the run type
 * and language, because both of those read the base directory and the language lookup also reads
 * the run type. Almost every user path is built on the root that GetUserRootPath caches.
 * PrepareWorkspace clears that cache and repeats its folder creation once under the base directory
 * if any required folder cannot be created. Most I/O failures are swallowed or logged, so callers
 * get empty strings, defaults or false instead of exceptions.
 */
using System;
using System.Linq;
using System.Xml;
using System.IO;
using quameVik.CoreFoundation;
using System.Windows.Forms;


namespace AppInfo
{
    /// <summary>
    /// All state is static and shared by the whole process, so a change to any field here moves
    /// every path derived from it.
    /// </summary>
    class WorkspaceManager
    {
        // 运行环境
        private static string mBaseDirectory = string.Empty;
        /// <summary>
        /// Welmero is both the default and the fallback when neither the executable name nor any
        /// tool executable matches a run type.
        /// </summary>
        private static RunType mRunType = RunType.Welmero;
        // 目录可写权限是否正常
        private static bool mUserPathWritable = true;
        // 目录使用最佳位置
        private static bool mUseTempPath = true;
        /// <summary>
        /// Cache for GetUserRootPath; an empty string means the root must be computed again on the
        /// next call.
        /// </summary>
        private static string mUserRootPath = string.Empty;
        private static string mLanguageName = string.Empty;

        /// <summary>
        /// Steps run in dependency order: the base directory must end in a backslash before
        /// GetRunType probes "&lt;name&gt;.exe" beside it, and the run type must be known before
        /// GetLanguageName builds the config file name from it. PrepareWorkspace runs even if these
        /// steps throw.
        /// </summary>
        static WorkspaceManager()
        {
            try
            {
                // 运行环境
                mBaseDirectory = AppDomain.CurrentDomain.BaseDirectory.TrimEnd('\\') + "\\";
                if (!Directory.Exists(mBaseDirectory))
                {
                    mBaseDirectory = Application.StartupPath.TrimEnd('\\') + "\\";
                    if (!Directory.Exists(mBaseDirectory))
                    {
                        mBaseDirectory = System.Environment.CurrentDirectory.TrimEnd('\\') + "\\";
                    }
                }
                // With the trailing backslash, GetDirectoryName returns the folder itself, so
                // "C:\App\" becomes "C:\App" and then "C:\App\" again.
                mBaseDirectory = Path.GetDirectoryName(mBaseDirectory) + "\\";

                mRunType = GetRunType();
                mLanguageName = GetLanguageName();

                // 解决工作目录bug
                string pwccLocalValueString = GetBaseDirectory() + "pwccLocalValue.pm"; ;
                // GetLegacyFilePath calls GetUserRootPath here, so the user root is first cached
                // while mUserPathWritable is still true. The file is moved only if the target is
                // absent, so an existing copy in the user root is never overwritten. A failed move
                // is logged by the catch below.
                if (System.IO.File.Exists(pwccLocalValueString))
                {
                    if (!System.IO.File.Exists(GetLegacyFilePath()))
                    {
                        System.IO.File.Move(pwccLocalValueString, GetLegacyFilePath());
                    }
                }
            }
            catch (System.Exception e)
            {
                Common.LogException(e.ToString(), StringTable.LN9PKoKDFc(1090));
            }

            PrepareWorkspace();
        }

        /// <summary>
        /// Callable again after start-up; each call re-runs the file cleanup and the folder
        /// creation with the current field values.
        /// </summary>
        public static void PrepareWorkspace()
        {
            try
            {
                // 删除与工作目录同名的文件
                string oldWorkPath = GetWorkingDirectory().Trim('\\');
                if (System.IO.File.Exists(oldWorkPath))
                {
                    try
                    {
                        System.IO.FileInfo fs = new System.IO.FileInfo(oldWorkPath);
                        if (fs.IsReadOnly)
                        {
                            fs.IsReadOnly = false;
                        }
                        System.IO.File.Delete(oldWorkPath);
                    }
                    catch
                    {
                    }
                }

                // If the temp-based working directory cannot be created, mUseTempPath switches the
                // working directory to a folder under the base directory. It stays switched for
                // the rest of the process.
                if (!EnsureDirectory(GetWorkingDirectory()))
                {
                    mUseTempPath = false;
                    EnsureDirectory(GetWorkingDirectory());
                }

                // Runs at most twice: the first failing CheckDirectory clears mUserPathWritable,
                // and the reset of mUserRootPath makes the second pass rebuild every user path
                // under the base directory instead of the Personal folder.
                bool bRetried = false;
                while (true)
                {
                    CheckDirectory(GetUserUpdatePath(), true);
                    CheckDirectory(GetRunModePath(), true);
                    CheckDirectory(GetTempRootUpdatePath(), true);

                    // RunType.AirDroid skips the general user folders and creates only its own set
                    // below.
                    if (mRunType != RunType.AirDroid)
                    {
                        CheckDirectory(GetUserPluginPath(), true);
                        CheckDirectory(GetDataFilePath(), true);
                        CheckDirectory(GetUserCommonPath(), true);
                        CheckDirectory(GetUserConfigPath(), true);
                        CheckDirectory(GetUserSettingsPath(), true);
                        CheckDirectory(GetUserMiscPath(), true);
                        CheckDirectory(GetUserDataPath(), true);
                        CheckDirectory(GetUserResourcePath(), true);
                        CheckDirectory(GetUserCertificatePath(), true);
                        CheckDirectory(GetUserBackupPath(), true);
                        CheckDirectory(GetUserLogPath(), true);
                        CheckDirectory(GetUserDataSubPath(), true);
                    }

                    if (mRunType == RunType.ZJHelper)
                    {
                        CheckDirectory(GetZJHelperConfigPath(), true);
                        CheckDirectory(GetZJHelperPath(), true);
                        CheckDirectory(GetRunModeSharedPath(), true);
                    }
                    else if (mRunType == RunType.AirDroid)
                    {
                        CheckDirectory(GetAirDroidRootPath(), true);
                        CheckDirectory(GetAirDroidLogPath(), true);
                        CheckDirectory(GetAirDroidCachePath(), true);
                        CheckDirectory(GetUserModulePath(), true);
                        CheckDirectory(GetRunModeSharedPath(), true);
                    }

                    // Breaks after the second pass even if folders still failed, so a read-only
                    // base directory cannot cause an endless loop. Nothing in this class sets
                    // mUserPathWritable back to true.
                    if (mUserPathWritable || bRetried)
                    {
                        break;
                    }
                    mUserRootPath = string.Empty;
                    bRetried = true;
                }

                mUserRootPath = GetUserRootPath();
            }
            catch (System.Exception e)
            {
                Common.LogException(e.ToString(), StringTable.LN9PKoKDFc(1114));
            }
        }

        /// <summary>
        /// Returns the inner text of the first child under three nested elements of the run type's
        /// config file that has exactly two attributes and a "value" attribute equal to "true"
        /// (case-sensitive). A missing file, missing elements or no match gives an empty string.
        /// Exceptions are logged and also give an empty string.
        /// </summary>
        private static string GetLanguageName()
        {
            string LanguageFile = "";
            try
            {
                string configFile = GetBaseDirectory() + string.Format(StringTable.LN9PKoKDFc(760), GetRunModeName());
                if (!System.IO.File.Exists(configFile))
                {
                    return LanguageFile;
                }

                XmlReaderSettings settings = new XmlReaderSettings();
                // A null resolver means no external entities or DTDs are fetched while the file is
                // loaded.
                settings.XmlResolver = null;
                settings.CheckCharacters = false;
                settings.IgnoreComments = true;
                settings.IgnoreWhitespace = true;
                settings.ValidationType = ValidationType.None;
                XmlDocument xmlDoc = new XmlDocument();
                using (XmlReader xmlReader = XmlReader.Create(configFile, settings))
                {
                    xmlDoc.Load(xmlReader);
                }
                if (xmlDoc[StringTable.LN9PKoKDFc(792)] != null
                    && xmlDoc[StringTable.LN9PKoKDFc(792)][StringTable.LN9PKoKDFc(822)] != null
                    && xmlDoc[StringTable.LN9PKoKDFc(792)][StringTable.LN9PKoKDFc(822)][StringTable.LN9PKoKDFc(864)] != null)
                {
                    XmlNode rootNode = xmlDoc[StringTable.LN9PKoKDFc(792)][StringTable.LN9PKoKDFc(822)][StringTable.LN9PKoKDFc(864)];
                    foreach (XmlNode node in rootNode.ChildNodes)
                    {
                        if (node.Attributes.Count == 2 && node.Attributes["value"] != null
                            && node.Attributes["value"].Value == "true")
                        {
                            LanguageFile = node.InnerText;
                            break;
                        }
                    }
                }
            }
            catch (System.Exception e)
            {
                Common.LogException(e.ToString(), StringTable.LN9PKoKDFc(938));
            }
            return LanguageFile;
        }

        public static string LangName
        {
            get
            {
                return mLanguageName;
            }
        }

        /// <summary>
        /// Rewrites LangName with one string-table replacement and parses the result as a
        /// LanguageType. An empty name or a name that does not match a member makes Enum.Parse
        /// throw, and the result falls back to zh_CN.
        /// </summary>
        public static LanguageType GetLanguageKind()
        {
            LanguageType lt = LanguageType.zh_CN;
            try
            {
                lt = (LanguageType)Enum.Parse(typeof(LanguageType),
                    LangName.Replace(StringTable.LN9PKoKDFc(1760), StringTable.LN9PKoKDFc(1766)));
            }
            catch
            {
            }
            return lt;
        }

        /// <summary>
        /// Checks the executable name first, case-insensitively against every RunType name. If none
        /// matches, it picks the first RunType, in Enum.GetValues order, whose "&lt;name&gt;.exe"
        /// exists in the base directory.
        /// </summary>
        private static RunType GetRunType()
        {
            RunType rt = RunType.Welmero;
            try
            {
                string exeName = Path.GetFileNameWithoutExtension(Application.ExecutablePath);
                foreach (RunType t in Enum.GetValues(typeof(RunType)))
                {
                    if (string.Compare(exeName, t.ToString(), true) == 0)
                    {
                        rt = t;
                        return rt;
                    }
                }

                foreach (RunType t in Enum.GetValues(typeof(RunType)))
                {
                    string toolFilePath = GetBaseDirectory()
                        + string.Format("{0}.exe", t.ToString());
                    if (System.IO.File.Exists(toolFilePath))
                    {
                        // When the running executable is exactly "AssistController"
                        // (case-sensitive), AirDroid.exe beside it is skipped, so the search moves
                        // on to later run types.
                        if (t == RunType.AirDroid
                            && exeName == "AssistController")
                        {
                            continue;
                        }
                        rt = t;
                        break;
                    }
                }
            }
            catch (System.Exception e)
            {
                Common.LogException(e.ToString(), StringTable.LN9PKoKDFc(1024));
            }
            return rt;
        }

        /// <summary>
        /// Creates the path one level at a time and returns whether it exists at the end. Failures
        /// on single levels are ignored, and a null path or any other exception gives false.
        /// </summary>
        public static bool EnsureDirectory(string path)
        {
            bool bExist = false;

            try
            {
                string pwData = string.Empty;
                // The leading "\\" of a UNC path is removed by the Replace and Split below, so it
                // is put back on every prefix.
                if (path.StartsWith(@"\\"))
                {
                    pwData = @"\\";
                }

                if (!Directory.Exists(path))
                {
                    // The Replace also collapses doubled separators inside the path. "C:\a\\b"
                    // splits into "C:", "a" and "b", and the loop tries "C:", "C:\a" and "C:\a\b"
                    // in turn.
                    string[] subDir = path.Replace(@"\\", @"\").Split(new char[] { '\\' }
                                        , StringSplitOptions.RemoveEmptyEntries);
                    int len = subDir.Length;
                    for (int i = 1; i <= len; i++)
                    {
                        string subPath = pwData + string.Join(@"\", subDir, 0, i);
                        if (!string.IsNullOrEmpty(subPath) &&
                            !Directory.Exists(subPath))
                        {
                            try
                            {
                                Directory.CreateDirectory(subPath);
                            }
                            catch
                            {
                            }
                        }
                    }
                    return Directory.Exists(path);
                }
                else
                {
                    bExist = true;
                }
            }
            catch
            {
            }
            return bExist;
        }

        /// <summary>
        /// All callers in this class pass true; the only effect of a failure is clearing
        /// mUserPathWritable, which PrepareWorkspace reads after each pass.
        /// </summary>
        private static void CheckDirectory(string dir, bool bForceQuit)
        {
            if (!EnsureDirectory(dir))
            {
                if (bForceQuit)
                {
                    mUserPathWritable = false;
                }
            }
        }

        public static bool ClearTempWorkspace()
        {
            return ClearDirectoryContents(GetWorkingDirectory());
        }

        /// <summary>
        /// Returns true only if listing the directory, deleting its files and deleting its
        /// subfolders recursively all finish without an exception. The first failing delete ends
        /// the method with false.
        /// </summary>
        public static bool ClearDirectoryContents(string dir)
        {
            bool bClean = false;
            try
            {
                DirectoryInfo dirinfo = new DirectoryInfo(dir);
                FileInfo[] fileinfo = dirinfo.GetFiles();
                foreach (FileInfo file in fileinfo)
                {
                    file.Delete();
                }

                //删除子目录
                DirectoryInfo[] subdirinfo = dirinfo.GetDirectories();
                foreach (DirectoryInfo subdir in subdirinfo)
                {
                    subdir.Delete(true);
                }

                // Second pass over whatever files are present at this point. Each failure here is
                // ignored and does not change the result.
                string[] files = System.IO.Directory.GetFiles(dir);
                foreach (string f in files)
                {
                    try
                    {
                        System.IO.File.Delete(f);
                    }
                    catch
                    {
                    }
                }

                bClean = true;
            }
            catch
            {
            }
            return bClean;
        }

        public static string CreateUniqueFolder()
        {
            // Returns a path only and creates nothing. The name is the first 8 of the 32 hex
            // digits of a new GUID, with no trailing backslash.
            return GetWorkingDirectory() + Guid.NewGuid().ToString("N").Substring(0, 8);
        }

        public static string NormalizeDirectory(string path)
        {
            // "C:\a\\b" becomes "C:\a\b\". A leading UNC "\\" is collapsed to "\" too.
            return path.Replace(@"\\", @"\").TrimEnd('\\') + @"\";
        }

        public static string GetDataFilePath()
        {
            return GetRunModePath() + StringTable.LN9PKoKDFc(1174);
        }

        public static string GetTempPackagePath()
        {
            // Sits under the base directory and is named after the run type, so it does not move
            // when the user root falls back.
            return GetBaseDirectory() + GetRunModeName() + StringTable.LN9PKoKDFc(1202);
        }

        public static string GetBaseDirectory()
        {
            return mBaseDirectory;
        }

        public static string GetRunModeName()
        {
            return mRunType.ToString();
        }

        public static RunType GetRunMode()
        {
            return mRunType;
        }

        public static string GetUserDataSubPath()
        {
            return GetUserDataPath() + StringTable.LN9PKoKDFc(1214);
        }

        public static string GetUserDataPath()
        {
            return GetUserRootPath() + StringTable.LN9PKoKDFc(1238);
        }

        public static string GetAirDroidRootPath()
        {
            return GetRunModePath() + StringTable.LN9PKoKDFc(1256);
        }

        public static string GetAirDroidCachePath()
        {
            return GetRunModePath() + StringTable.LN9PKoKDFc(1276);
        }

        public static string GetAirDroidLogPath()
        {
            return GetRunModePath() + StringTable.LN9PKoKDFc(1288);
        }

        public static string GetRunModePath()
        {
            return GetUserRootPath() + StringTable.LN9PKoKDFc(1314);
        }

        public static string GetZJHelperPath()
        {
            return GetRunModePath() + StringTable.LN9PKoKDFc(1330);
        }

        public static string GetZJHelperLogPath()
        {
            return GetRunModePath() + StringTable.LN9PKoKDFc(1354);
        }

        /// <summary>
        /// Nested under GetZJHelperRootPath, which is itself under GetRunModePath.
        /// </summary>
        public static string GetZJHelperConfigPath()
        {
            return GetZJHelperRootPath() + StringTable.LN9PKoKDFc(1376);
        }

        public static string GetZJHelperRootPath()
        {
            return GetRunModePath() + StringTable.LN9PKoKDFc(1400);
        }

        public static string GetRunModeSharedPath()
        {
            return GetRunModePath() + StringTable.LN9PKoKDFc(1422);
        }

        public static string GetLegacyFilePath()
        {
            return GetUserRootPath() + "pwccLocalValue.pm";
        }

        public static string GetUserTempPath()
        {
            return GetUserRootPath() + StringTable.LN9PKoKDFc(1434);
        }

        public static string GetBaseTempPath()
        {
            return GetBaseDirectory() + StringTable.LN9PKoKDFc(1474);
        }

        public static string GetBaseLogPath()
        {
            return GetBaseDirectory() + StringTable.LN9PKoKDFc(1506);
        }

        public static string GetBaseStoragePath()
        {
            return GetBaseDirectory() + StringTable.LN9PKoKDFc(1536);
        }

        public static string GetBaseDataPath()
        {
            return GetBaseDirectory() + StringTable.LN9PKoKDFc(1566);
        }

        public static string GetCachePath()
        {
            return GetUserRootPath() + StringTable.LN9PKoKDFc(1596);
        }

        /// <summary>
        /// Computed once and cached; a non-empty cached value is returned even if writability
        /// changes later. JBHelper shares the Welmero folder name rather than its own.
        /// </summary>
        public static string GetUserRootPath()
        {
            // PrepareWorkspace is the only place in this class that empties the cache, which
            // forces this branch to run again with the current writability.
            if (string.IsNullOrEmpty(mUserRootPath))
            {
                string dirPath = string.Empty;
                if (mUserPathWritable)
                {
                    // With a Personal folder of "D:\Docs" and run type ZJHelper, the result is
                    // "D:\Docs\ZJHelper\".
                    dirPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
                }
                else
                {
                    dirPath = GetBaseDirectory();
                }

                if (mRunType == RunType.JBHelper)
                {
                    mUserRootPath = string.Format(@"{0}\{1}\"
                        , dirPath.TrimEnd('\\')
                        , RunType.Welmero.ToString());
                }
                else
                {
                    mUserRootPath = string.Format(@"{0}\{1}\"
                        , dirPath.TrimEnd('\\')
                        , GetRunModeName());
                }
            }
            return mUserRootPath;
        }

        public static string GetUserUpdatePath()
        {
            return GetUserRootPath() + StringTable.LN9PKoKDFc(1628);
        }

        public static string GetUserBackupPath()
        {
            return GetUserRootPath() + StringTable.LN9PKoKDFc(1660);
        }

        public static string GetRunModeUpdatePath()
        {
            return GetRunModePath() + StringTable.LN9PKoKDFc(1682);
        }

        public static string GetUserLogPath()
        {
            return GetUserRootPath() + StringTable.LN9PKoKDFc(1704);
        }

        /// <summary>
        /// RunType.AirDroid reads a different string-table entry from every other run type.
        /// </summary>
        public static string GetMainExecutablePath()
        {
            if (mRunType == RunType.AirDroid)
            {
                return GetBaseDirectory() + StringTable.LN9PKoKDFc(1726);
            }
            return GetBaseDirectory() + StringTable.LN9PKoKDFc(1746);
        }

        public static string GetUserPluginPath()
        {
            return GetUserRootPath() + StringTable.LN9PKoKDFc(1772);
        }

        public static string GetUserConfigPath()
        {
            return GetUserRootPath() + StringTable.LN9PKoKDFc(1790);
        }

        public static string GetUserSettingsPath()
        {
            return GetUserRootPath() + StringTable.LN9PKoKDFc(1802);
        }

        public static string GetUserCertificatePath()
        {
            return GetUserRootPath() + StringTable.LN9PKoKDFc(1814);
        }

        /// <summary>
        /// Uses the same string-table entry as GetUserUpdatePath, but under the working directory,
        /// so it follows mUseTempPath and not the user root.
        /// </summary>
        public static string GetTempRootUpdatePath()
        {
            return GetWorkingDirectory() + StringTable.LN9PKoKDFc(1628);
        }

        public static string GetUserCommonPath()
        {
            return GetUserRootPath() + StringTable.LN9PKoKDFc(1834);
        }

        public static string GetUserModulePath()
        {
            return GetUserRootPath() + StringTable.LN9PKoKDFc(1856);
        }

        /// <summary>
        /// With a temp path of "C:\Temp\" and run type JBHelper, the result is "C:\Temp\JBHelper\".
        /// Unlike GetUserRootPath, JBHelper keeps its own name here.
        /// </summary>
        public static string GetWorkingDirectory()
        {
            if (mUseTempPath)
            {
                return string.Format(@"{0}\{1}\"
                    , Path.GetTempPath().TrimEnd('\\')
                    , GetRunModeName());
            }
            // Used after PrepareWorkspace fails to create the temp-based folder, so the working
            // directory then depends on the base directory being writable.
            return string.Format(@"{0}\{1}\"
                , GetBaseDirectory().TrimEnd('\\')
                , StringTable.LN9PKoKDFc(1882));
        }

        public static string GetUserResourcePath()
        {
            return GetUserRootPath() + StringTable.LN9PKoKDFc(1894);
        }

        public static string GetUserMiscPath()
        {
            return GetUserRootPath() + StringTable.LN9PKoKDFc(1910);
        }
    }
}
