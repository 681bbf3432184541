/*
 * Plain data holders: a batch groups transfer arguments, file paths and a transfer side, and two
 * task wrappers each pair their work item with a retry count that the constructor starts at zero.
 */
using System.Collections.Generic;
using System.Collections.Concurrent;
using quameVik.Android;
using quameVik.CoreFoundation;
using System.Web;

namespace quameVik.Android
{
    public class AirFileBatch
    {
        public List<AirFileArgs> Tasks = new List<AirFileArgs>();
        /// <summary>
        /// Tasks and FilePaths are separate lists, and nothing here keeps them the same length or
        /// in matching order.
        /// </summary>
        public List<string> FilePaths = new List<string>();
        public AirTransferFrom From;//目标端
    }

    #region 数据采集Task

    public class AirDataCollectorCommonTask
    {
        public AirDataCollectorTaskHandler Handler;
        /// <summary>
        /// Untyped payload, stored exactly as passed in.
        /// </summary>
        public object Data;
        public int CurrentRetry;
        public AirDataCollectorCommonTask(AirDataCollectorTaskHandler handler, object objData)
        {
            Handler = handler;
            Data = objData;
            CurrentRetry = 0;
        }
    }
    public class AirDataCollectorFileTansferTask
    {
        public MultiThreadDownloadItemInfo Item;
        public int CurrentRetry;
        public AirDataCollectorFileTansferTask(MultiThreadDownloadItemInfo item)
        {
            Item = item;
            CurrentRetry = 0;
        }

    }


    #endregion



}
