/*
 * Sorts chat message entries by creation time in either direction, and holds the keyword and date
 * range for a chat search.
 */
using System;
using System.Collections.Generic;

namespace quameVik.Android {
    public sealed partial class AndroidWeixin {

        private sealed partial class MessageTimeComparer {

            /// <summary>
            /// Fits the Comparison delegate shape, so it can be passed to List.Sort; only each
            /// value's createTime is compared and the string key is ignored.
            /// </summary>
            public int CompareCreateTime(KeyValuePair<string, Chatmessage> chat1, KeyValuePair<string, Chatmessage> chat2) {
                if (IsAscending) {
                    return chat1.Value.createTime.CompareTo(chat2.Value.createTime);
                }
                // Swapping the operands reverses the order, putting larger createTime values
                // first.
                return chat2.Value.createTime.CompareTo(chat1.Value.createTime);
            }
        }

    }

    public class WechatSearch {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public WechatSearch() {
            this.SarchKey = string.Empty;
            // DateTime is a value type and cannot be null, so both dates start at
            // DateTime.MinValue.
            this.StartDate = DateTime.MinValue;
            this.EndDate = DateTime.MinValue;
        }

        /// <summary>
        /// 搜索关键词
        /// </summary>
        public string SarchKey;
        /// <summary>
        /// 搜索开始时间
        /// </summary> 
        public DateTime StartDate;
        /// <summary>
        /// 搜索结束时间
        /// </summary>
        public DateTime EndDate;
    }
}
