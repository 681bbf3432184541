// Stand-ins for the script store client that the script manager (BTPhone's frmScript, taken from
// another program) calls and that the repo does not hold: the server call CommData.NTOOFilesDownload
// (downloads nothing, gives no file list), the download task of one script (puts its row in the
// table and downloads nothing), the icon lookup (no icon) and the ids of the store's editions.
using System.Collections.Generic;
using System.Drawing;
using quameVik.Components;
using quameVik.CoreModule;

namespace quameVik.Device.Script
{
    public static class CommData
    {
        public static Dictionary<string, HttpFileContext> NTOOFilesDownload(string deviceEditionId, string boxEditionId, string phoneModelId, scActionItem[] items)
        {
            return null;
        }
    }

    public class HttpFileContext
    {
    }

    public static class DeviceEditionInfo
    {
        public static string Id { get; set; }
    }

    public static class ScriptBoxEditionTypeInfo
    {
        public static string Id { get; set; }
    }

    public static class PhoneModel
    {
        public static string Id { get; set; }
    }

    public class UploadScriptBoxLibList
    {
    }

    public enum ScriptStructTagState
    {
        None,
        Installed,
        UpgradeNow
    }

    public enum TableDownLoadState
    {
        None,
        wanconDownLoadState
    }

    public class DownLoadResourceTask
    {
        public string Name;
        public string FullPath;
        public string Url;
        public HttpFileContext Context;
        public scActionItem Item;
        public ScriptStructTagState State;
        public UploadScriptBoxLibList SeriveForBox;
        public TableDownLoadState DownState;

        public DownLoadResourceTask(string name, string fullPath, string url, HttpFileContext context, scActionItem item)
        {
            Name = name;
            FullPath = fullPath;
            Url = url;
            Context = context;
            Item = item;
        }

        /// <summary>
        /// Adds the task's row (name and icon, of the given height) to the table.
        /// </summary>
        public tbDataGridViewRow SetToCell(tbDataGridViewEx table, int height, Image icon)
        {
            tbDataGridViewRow row = new tbDataGridViewRow();
            row.AddTextCell(Name);
            row.AddImageCell(icon);
            row.Height = height;
            table.Rows.Add(row);
            return row;
        }
    }

    public static class Abc
    {
        public static Image SetIconScriptItem(DownLoadResourceTask task)
        {
            return null;
        }
    }
}
