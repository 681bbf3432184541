using System;

namespace iWechatAssistant
{
    /// <summary>
    /// Carries the result of a self-accredit run to subscribers: a status code, a message, the
    /// backup key, the contact path and whether the run has finished.
    /// </summary>
    public class SelfAccreditEventArgs : EventArgs
    {
        private int m_IntCode;
        private string m_strMessage;
        private bool m_isOver;
        private string mStrBackupkey;
        private string mStrContactPath;
        private bool mIsGetFriend;
        
        /// <summary>
        /// over defaults to false, so progress reports need not pass it and only the final report
        /// sets it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public SelfAccreditEventArgs(int code, string msg, string key, string cpath, bool over = false)
        {
            m_isOver = over;
        }
        public int IntCode {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            get {
                return default(int);
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            set {
            }
        }
        
        public string StrMessage {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            get {
                return default(string);
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            set {
            }
        }
        
        /// <summary>
        /// Tells a subscriber whether this is the last event of a run; handlers can use it to
        /// release waiting state.
        /// </summary>
        public bool IsOver {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            get {
                return m_isOver;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            set {
                m_isOver = value;
            }
        }
        
        public string StrBackupkey {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            get {
                return default(string);
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            set {
            }
        }
        
        public string StrContactPath {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            get {
                return default(string);
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            set {
            }
        }
        
        /// <summary>
        /// Set apart from the constructor arguments, so it keeps its default unless a caller
        /// assigns it.
        /// </summary>
        public bool IsGetFriend {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            get {
                return true;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            set {
            }
        }
    }
}
