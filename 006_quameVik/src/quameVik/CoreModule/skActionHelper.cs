/*
 * Collects usage records (skActionItem) and keeps them as XML text in a two-column DataTable,
 * which GetOrAddOrDel writes to skPathHelper.ActionPath; it sends them through DeviceConnect's
 * Channel while a device is connected. One helper exists per RunType. A one-second single-shot
 * timer calls StartPostData on each tick, which builds a page count item and starts a background
 * thread running PostDataThread. That thread lets count items through at most once per 60 seconds
 * and calls PostData. PostData posts each item and puts items back into the table with AddList if
 * their reply carries a non-zero ErrMsg or if they could not be sent while disconnected.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using quameVik.CoreFoundation;
using System.Data;
using System.IO;
using System.Timers;
using System.Security.Cryptography;
using System.Threading;
using System.Xml.Serialization;

namespace quameVik.CoreModule
{
    public class skActionHelper
    {
        #region 属性
        /// <summary>
        /// Guards _instance so that concurrent calls to Instance never build two helpers for one
        /// RunType.
        /// </summary>
        private static Object _locker = new object();
        private static Dictionary<RunType, skActionHelper> _instance = new Dictionary<RunType, skActionHelper>();
        /// <summary>
        /// Runs as a single shot: AutoReset is set to false in the constructor, so the next Elapsed
        /// only comes after the handler sets Enabled again, and ticks never overlap.
        /// </summary>
        private System.Timers.Timer mTimer;
        /// <summary>
        /// Queued records, one row per item: the AType.Key column holds a generated key and the
        /// AType.Value column holds the item as XmlSerializer text.
        /// </summary>
        private DataTable mActionTable;

        private string mDataPath;
        /// <summary>
        /// Taken by GetOrAddOrDel for its whole read, delete and write sequence.
        /// </summary>
        private Object mDataLocker;
        /// <summary>
        /// Serializes posting. PostDataThread holds it while calling PostData, which takes it
        /// again; Monitor locks are re-entrant on the same thread, so this does not block.
        /// </summary>
        private Object mPostLocker;
        /// <summary>
        /// The most recently started post thread; the StartPostData overloads check it to skip or
        /// replace a post that is still running.
        /// </summary>
        private System.Threading.Thread mtaThread = null;
        private int mActionCount = 0;
        private RunType mRunType;

        private string mProductType;
        private string mProductVersion;
        private string mSource;
        private string mUserID;
        private string mLanguage;
        int TimeCount_Max = 60;
        /// <summary>
        /// Time of the last count post. It is set at construction, so the first count item can only
        /// go out once more than 60 seconds have passed since the helper was created.
        /// </summary>
        DateTime lastTime;

        /// <summary>
        /// Appended to the page and key of generated items. For example, a page of Home gives
        /// Action_main_Home for the timer's count item and Action_Interface_Home for items built by
        /// Add.
        /// </summary>
        public string CurrentPage;
        /// <summary>
        /// These three values are copied into each new item by CreateActionItem.
        /// </summary>
        public string Channel;
        public string MacAddress;
        public string Bluetooth;
        #endregion

        #region 实例
        public static skActionHelper Instance()
        {
            return Instance(RunType.EXP);
        }

        /// <summary>
        /// Creates the helper lazily inside the lock, so the constructor, including the file read
        /// in LoadActionTable, runs at most once per type.
        /// </summary>
        public static skActionHelper Instance(RunType type)
        {
            lock (_locker)
            {
                if (!_instance.ContainsKey(type))
                {
                    _instance[type] = new skActionHelper(type);
                }
                return _instance[type];
            }
        }

        private skActionHelper(RunType type)
        {
            mDataLocker = new Object();
            mPostLocker = new Object();
            this.mTimer = new System.Timers.Timer(1000);
            this.mTimer.Enabled = true;
            this.mActionTable = this.LoadActionTable();	//当下数据库内容
            this.mTimer.Elapsed += new ElapsedEventHandler(DatabaseTimerFinished);	//按照上述时间定期执行计数函数
            this.mTimer.AutoReset = false;
            mRunType = type;
            lastTime = DateTime.Now;
        }
        #endregion

        #region 与计数配置有关的函数
        /// <summary>
        /// Each tick posts a page-count item and re-arms the timer. If an exception is thrown before
        /// the timer is re-enabled, it is swallowed and the timer stays stopped.
        /// </summary>
        void DatabaseTimerFinished(object sender, ElapsedEventArgs e)
        {
            try
            {
                StartPostData(skActionCallBack.ActionPostCount);
                mTimer.Enabled = true;
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Returns an empty table if the file cannot be read.
        /// </summary>
        DataTable LoadActionTable()
        {
            DataTable dataTable = new DataTable("ActionTable");
            // The columns are added before ReadXml so that rows in the file, written by WriteXml
            // in GetOrAddOrDel, load into the same Key and Value columns.
            dataTable.Columns.Add(AType.Key.ToString());
            dataTable.Columns.Add(AType.Value.ToString());
            try
            {
                if (File.Exists(skPathHelper.ActionPath))
                {
                    dataTable.ReadXml(skPathHelper.ActionPath);
                }
                return dataTable;
            }
            catch
            {
                // Drops any rows read before the failure, so a damaged file yields an empty table
                // rather than a partial one.
                dataTable.Clear();
            }
            return dataTable;
        }

        private void DeleteActionData()
        {
            try
            {
                // A missing file is not an error for File.Delete, and any other failure is
                // ignored, leaving the file in place.
                File.Delete(skPathHelper.ActionPath);
            }
            catch
            {

            }
        }

        private void PostFinished(bool success)
        {
            // Only a successful post removes the file; the in-memory table is left as it is.
            if (success)
            {
                DeleteActionData();
            }
        }
        #endregion

        #region Add & Get
        /// <summary>
        /// 添加一个
        /// </summary>
        /// <param name="item"></param>
        public KeyValuePair<string, string> AddItem(skActionItem item)
        {
            string value;
            using (StringWriter writer = new StringWriter())
            {
                new XmlSerializer(typeof(skActionItem)).Serialize(writer, item);
                value = writer.ToString();
            }
            // The key is the current time as text at second resolution and in culture format, with
            // a unique suffix, so two items added within the same second get distinct keys.
            KeyValuePair<string, string> dictAdd = new KeyValuePair<string, string>(DateTime.Now.ToString() + "_" + Guid.NewGuid().ToString("N"), value);
            // The row goes into the in-memory table only; it reaches the file the next time
            // GetOrAddOrDel writes the table.
            DataRow drNew = this.mActionTable.NewRow();
            drNew[AType.Key.ToString()] = dictAdd.Key;
            drNew[AType.Value.ToString()] = dictAdd.Value;
            this.mActionTable.Rows.Add(drNew);
            return dictAdd;
        }


        public Dictionary<string, string> AddList(List<skActionItem> listItem)
        {
            Dictionary<string, string> dictAdd = new Dictionary<string, string>();
            foreach (skActionItem item in listItem)
            {
                DataRow drNew = this.mActionTable.NewRow();
                // NewRow does not add the row, so Rows.Count is the count before this item. A
                // table with 3 rows gives keys ending _3, _4 and _5 for three items, which keeps
                // keys from one call distinct even within the same second.
                string key = DateTime.Now.ToString() + "_" + drNew.Table.Rows.Count;
                string value;
                using (StringWriter writer = new StringWriter())
                {
                    new XmlSerializer(typeof(skActionItem)).Serialize(writer, item);
                    value = writer.ToString();
                }
                drNew[AType.Key.ToString()] = key;
                drNew[AType.Value.ToString()] = value;
                this.mActionTable.Rows.Add(drNew);
                dictAdd.Add(key, value);
            }

            return dictAdd;
        }

        /// <summary>
        /// add\get\del
        /// </summary>
        /// <returns></returns>
        public Dictionary<string, string> GetOrAddOrDel(int loadCount, List<string> listAdd, Dictionary<string, string> dictDel)
        {
            lock (this.mDataLocker)	//lock用于保证mDataLocker对象始终只有一个线程在同时占用，会等待占有完成后在进行下一占有。一般用于线程同步
            {
                if (this.mActionTable == null)
                {
                    return null;
                }
                //参数检查
                if (loadCount <= 0)
                {
                    // A zero or negative count means every row is read.
                    loadCount = this.mActionTable.Rows.Count;
                }
                if (listAdd == null)
                {
                    listAdd = new List<string>();
                }
                if (dictDel == null)
                {
                    dictDel = new Dictionary<string, string>();
                }
                //获取内容
                Dictionary<string, string> dictAction = new Dictionary<string, string>();
                try
                {
                    if (this.mActionTable.Rows.Count > 0)
                    {
                        int index = 0;
                        // Reads rows from the top in table order. With 5 rows, a loadCount of 3
                        // returns rows 0 to 2, and a loadCount of 10 stops after row 4 through the
                        // index check below.
                        while (loadCount > 0)
                        {
                            string dateTime = this.mActionTable.Rows[index][AType.Key.ToString()].ToString();
                            dictAction.Add(dateTime, this.mActionTable.Rows[index][AType.Value.ToString()].ToString());
                            loadCount--;
                            index++;
                            if (index >= this.mActionTable.Rows.Count)	//避免出现loadCount过量的情况
                            {
                                break;
                            }
                        }
                    }
                }
                catch
                {
                    // Any failure while reading, such as two rows with the same key making Add
                    // throw, reloads the table from the file and returns null before anything is
                    // deleted or written. Rows added since the last write go with the old table.
                    this.mActionTable = this.LoadActionTable();
                    return null;
                }

                //删除内容
                foreach (string key in dictDel.Keys)
                {
                    // At most one row is deleted per key: the first one not already marked
                    // Deleted. Breaking right after Delete stops the enumeration from continuing
                    // over a collection that may have changed.
                    foreach (DataRow row in this.mActionTable.Rows)
                    {
                        if (row.RowState != DataRowState.Deleted && row[AType.Key.ToString()].ToString() == key)
                        {
                            row.Delete();
                            break;
                        }
                    }
                }
                this.mActionTable.AcceptChanges();
                // Overwrites the file with the whole table, including rows added by AddItem or
                // AddList since the last write. The result holds the rows read above, so a key
                // that is both returned and deleted in one call is still in it.
                this.mActionTable.WriteXml(skPathHelper.ActionPath);
                return dictAction;
            }
        }

        #endregion

        #region 数据库内容操作

        /// <summary>
        /// AES加密
        /// </summary>
        /// <param name="arrData"></param>
        /// <param name="strKey"></param>
        /// <param name="strIV"></param>
        /// <returns></returns>
        public static byte[] Encrypt(byte[] arrData, string strKey, string strIV)
        {
            // Uses AES with a 128-bit block in CBC mode and PKCS7 padding, so the output is padded
            // up to the next multiple of 16 bytes: 20 input bytes give 32, and 16 give 32.
            byte[] EncryptAES = null;
            try
            {
                RijndaelManaged rijndaelCipher = new RijndaelManaged();	//C#中AES加密使用的是Rijndael算法

                rijndaelCipher.Mode = CipherMode.CBC;	
                rijndaelCipher.Padding = PaddingMode.PKCS7;

                rijndaelCipher.KeySize = 128;
                rijndaelCipher.BlockSize = 128;
                byte[] pwdBytes = Encoding.UTF8.GetBytes(strKey);
                byte[] IVBytes = Encoding.UTF8.GetBytes(strIV);
                // The UTF-8 key must come to 16, 24 or 32 bytes and the IV to 16. Any other
                // length, or null input, throws, and the method returns null.
                rijndaelCipher.Key = pwdBytes;
                rijndaelCipher.IV = IVBytes;
                
                ICryptoTransform transform = rijndaelCipher.CreateEncryptor();
                EncryptAES = transform.TransformFinalBlock(arrData, 0, arrData.Length);
            }
            catch (Exception)
            {
                return null;
            }
            return EncryptAES;
        }

        public void StartPostData()
        {
            if (DeviceConnect.Instance().IsConnect)
            {
                skActionItem item = CreateActionItem();
                item.ActionPage = "Action_main_" + CurrentPage;
                item.ActionGroup = skActionGroup.action_main.ToString();
                item.ActionType = skActionType.count.ToString();
                item.ActionKey = "Action_main_" + CurrentPage;
                // Only one post thread is tracked. While it is still posting, no new one starts.
                if (mtaThread != null)
                {
                    if (mtaThread.IsAlive)
                    {
                        return;
                    }
                    mtaThread = null;
                }
                // IsBackground lets the process exit without waiting for a post in progress.
                mtaThread = new Thread(new ParameterizedThreadStart(PostDataThread));
                mtaThread.IsBackground = true;
                mtaThread.SetApartmentState(ApartmentState.STA);
                mtaThread.Name = "added new";
                mtaThread.Start(item);
            }
        }

        /// <summary>
        /// 
        /// </summary>
        /// <param name="callback"></param>
        public void StartPostData(EventHandler callback)
        {
            // Builds the same count item as the parameterless overload; this is the overload the
            // timer calls on each tick. The item is handed to the thread and is not queued in the
            // table.
            if (DeviceConnect.Instance().IsConnect)
            {
                skActionItem item = CreateActionItem();
                item.ActionPage = "Action_main_" + CurrentPage;
                item.ActionGroup = skActionGroup.action_main.ToString();
                item.ActionType = skActionType.count.ToString();
                item.ActionKey = "Action_main_" + CurrentPage;

                if (mtaThread != null)
                {
                    if (mtaThread.IsAlive)
                    {
                        return;
                    }
                    mtaThread = null;
                }
                mtaThread = new Thread(new ParameterizedThreadStart(PostDataThread));
                mtaThread.IsBackground = true;
                mtaThread.SetApartmentState(ApartmentState.STA);
                mtaThread.Name = "added new";
                mtaThread.Start(item);
            }
        }

        public void StartPostData(skActionItem item, EventHandler callback)
        {
            if (DeviceConnect.Instance().IsConnect)
            {
                if (item != null)
                {
                    DateTime dt_now = DateTime.Now;
                    // Components are not zero-padded, so 14:05:09 is stamped as 14:5:9, and months
                    // and days below 10 have one digit.
                    item.ActionTime = Convert.ToString(dt_now.Year) + "-" + Convert.ToString(dt_now.Month) + "-" + Convert.ToString(dt_now.Day) + " " + Convert.ToString(dt_now.Hour) + ":" + Convert.ToString(dt_now.Minute) + ":" + Convert.ToString(dt_now.Second);
                    if (AddItem(item).Equals(null) && callback != null)
                    {
                        callback(item, new EventArgs());
                    }
                    // Unlike the timer path, a running post thread is aborted and replaced here,
                    // so the item, already queued by AddItem, is handed to a fresh thread.
                    if (mtaThread != null)
                    {
                        mtaThread.Abort();
                        mtaThread = null;
                    }
                    mtaThread = new Thread(new ParameterizedThreadStart(PostDataThread));
                    mtaThread.IsBackground = true;
                    mtaThread.SetApartmentState(ApartmentState.STA);
                    mtaThread.Name = "added new";
                    mtaThread.Start(item);
                }
            }
        }

        public void StartPostData(List<skActionItem> listData, EventHandler callback)
        {
            if (DeviceConnect.Instance().IsConnect)
            {
                if (listData != null)
                {
                    List<skActionItem> mylistData = new List<skActionItem>();
                    DateTime dt_now = DateTime.Now;
                    foreach (skActionItem item in listData)
                    {
                        if (item != null)
                        {
                            // Every item in the call gets the same timestamp, taken once before
                            // the loop.
                            item.ActionTime = Convert.ToString(dt_now.Year) + "-" + Convert.ToString(dt_now.Month) + "-" + Convert.ToString(dt_now.Day) + " " + Convert.ToString(dt_now.Hour) + ":" + Convert.ToString(dt_now.Minute) + ":" + Convert.ToString(dt_now.Second);
                            mylistData.Add(item);
                        }
                    }
                    if (AddList(listData).Equals(null) && callback != null)
                    {
                        callback(listData, new EventArgs());
                    }

                    if (mtaThread != null)
                    {
                        mtaThread.Abort();
                        mtaThread = null;
                    }
                    mtaThread = new Thread(new ParameterizedThreadStart(PostDataThread));
                    mtaThread.IsBackground = true;
                    mtaThread.SetApartmentState(ApartmentState.STA);
                    mtaThread.Name = "added new";
                    // The thread gets the original list, null entries included; PostData skips
                    // null items.
                    mtaThread.Start(listData);
                }
            }
        }

        public void PostDataThread(Object state)
        {
            lock (mPostLocker)
            {
                {
                    if (state is skActionItem)
                    {
                        skActionItem mystate = (skActionItem)state;
                        // Count items pass only when more than 60 seconds have gone by since
                        // lastTime. With the timer ticking about once a second, most count items
                        // are dropped without being queued. Other items and whole lists are always
                        // posted.
                        if (mystate.ActionType == skActionType.count.ToString())
                        {
                            if ((DateTime.Now - lastTime).TotalSeconds > 60)
                            {
                                // lastTime moves before posting, so a failed or slow post still
                                // starts the next 60-second wait.
                                lastTime = DateTime.Now;
                                PostData(new List<skActionItem> { mystate });
                            }
                        }
                        else
                        {
                            PostData(new List<skActionItem> { mystate });
                        }
                    }
                    else if (state is List<skActionItem>)
                    {
                        PostData((List<skActionItem>)state);
                    }
                }
            }
        }

        public bool PostData(List<skActionItem> listData)
        {
            lock (mPostLocker)
            {
                if (listData==null)
                {
                    return false;
                }
                if (DeviceConnect.Instance().IsConnect)
                {
                    if (listData != null)
                    {
                        List<skActionItem> mylistData = new List<skActionItem>();
                        DateTime dt_now = DateTime.Now;
                        foreach (skActionItem item in listData)
                        {
                            if (item != null)
                            {
                                MemoryStream ms = null;
                                // GetXmlData builds the request stream for one item and
                                // PostActionData sends it. The ErrMsg tag is then read from that
                                // same stream, and a non-zero value puts the item on the retry
                                // list.
                                ms = DeviceConnect.Instance().Channel.GetXmlData(item);
                                int intResult = DeviceConnect.Instance().Channel.PostActionData(ms);
                                int errMsg = Convert.ToInt32(ms.GetXmlTagContent("ErrMsg"));
                                if (errMsg != 0)
                                {
                                    mylistData.Add(item);
                                }
                            }
                        }

                        //如果传入的item中有网络不通过的（ErrMsg=999 or 1）的数据则添加在dbs中等待下次需要上传时再连带上传
                        PostFinished(false);
                        if (mylistData.Count > 0)
                        {
                            // Items that failed go back into the table to be sent later, and the
                            // method returns false; when every item succeeded, it falls through to
                            // true.
                            AddList(mylistData);
                            return false;
                        }
                    }
                }
                else
                {
                    // While disconnected, the whole list is queued unless its first item is a
                    // phone-group count, in which case nothing is kept. The test looks only at
                    // that first item.
                    skActionItem item = listData[0];
                    if (item != null)
                    {
                        if (item.ActionGroup == skActionGroup.action_phone.ToString() && item.ActionType == skActionType.count.ToString())	//如果是连接手机次数的统计，无需将失败的记录入数据库
                        {
                        }
                        else
                        {
                            AddList(listData);
                        }
                    }
                }
            }
            return true;
        }

        #endregion
        /// <summary>
        /// Picks the source value by port: port 1 selects Bvb4Ustm3w, while any other port, or no
        /// channel at all, selects SeR4H09IsA.
        /// </summary>
        private string GetStatSource()
        {
            string strResult = string.Empty;
            if (DeviceConnect.Instance().Channel != null)
            {
                if (DeviceConnect.Instance().Channel.Port != 1)
                {
                    strResult = skUserStatInfo.Instance.SeR4H09IsA;
                }
                else if (DeviceConnect.Instance().Channel.Port == 1)
                {
                    strResult = skUserStatInfo.Instance.Bvb4Ustm3w;
                }
            }
            else
            {
                strResult = skUserStatInfo.Instance.SeR4H09IsA;
            }
            return strResult;
        }

        public skActionItem CreateActionItem()
        {
            // Copies Channel, MacAddress and Bluetooth as they are now; later changes to those
            // fields do not reach items already created.
            skActionItem item = new skActionItem();
            item.Channel = this.Channel;
            item.Mac = this.MacAddress;
            item.PC_Bluetooth = this.Bluetooth;
            return item;
        }

        public void Add(skActionGroup group, skActionKey key, object value = null, bool sendImmediately = false, EventHandler callback = null, AirPlayDevice dev = null)
        {
            skActionItem item = CreateActionItem();
            item.ActionPage = "Action_Interface_" + CurrentPage;
            item.ActionGroup = group.ToString();
            item.ActionType = skActionType.count.ToString();
            item.ActionKey = key.ToString();
            if (value != null)
            {
                item.ActionValue = value.ToString();
            }
            if (dev != null)
            {
                // A null, empty or whitespace-only model or manufacturer becomes none; otherwise
                // the value is kept as given, untrimmed.
                item.DeviceType = (dev.ModelName == null || dev.ModelName.ToLower().Trim() == "" ? "none" : dev.ModelName);
                item.Manufacturer = (dev.Manufacturer == null || dev.Manufacturer.ToLower().Trim() == "" ? "none" : dev.Manufacturer);
                bool isFound = false;                
                item.DeviceVersion = PpdOperation.GetUsbVersion(dev.ModelName, ref isFound);
            }
            else
            {
                // Without a device, the item gets fixed defaults: none, none and 2.0.
                item.DeviceType = "none";
                item.Manufacturer = "none";
                item.DeviceVersion = "2.0";
            }
            if (sendImmediately)
            {
                // Sends right away through the single-item overload. That overload does nothing
                // while disconnected, so in that case the item is neither queued nor sent.
                StartPostData(item, callback);
            }
            else
            {
                // Otherwise the item is only queued, and the callback runs at once with this
                // helper as sender and null event args.
                AddItem(item);
                if (callback != null)
                {
                    callback(this, null);
                }
            }
        }
    }
}
