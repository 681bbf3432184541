using System.Windows.Forms;

namespace Statistics
{
    /// <summary>
    /// Each ProtoMember number is the field's tag on the wire, so renumbering a field breaks
    /// records written or read with the old numbers.
    /// </summary>
    [ProtoBuf.ProtoContract]
    internal class ReportInfo
    {
        // Fields
        [ProtoBuf.ProtoMember(1, IsRequired = false)]
        private string _fromtype;
        /// <summary>
        /// IsRequired = false lets a null string be left out of the output instead of being
        /// written.
        /// </summary>
        [ProtoBuf.ProtoMember(2, IsRequired = false)]
        private string _deviceid;
        [ProtoBuf.ProtoMember(3, IsRequired = false)]
        private string _dataType;
        
        [ProtoBuf.ProtoMember(4, IsRequired = false)]
        private string _sourceModel;
        [ProtoBuf.ProtoMember(5, IsRequired = false)]
        private string _time;
        [ProtoBuf.ProtoMember(6, IsRequired = false)]
        private string _model;
        [ProtoBuf.ProtoMember(7, IsRequired = false)]
        private string _modelIndex;
        
        /// <summary>
        /// Tags 1 to 19 are all taken, so a new field needs tag 20 or higher.
        /// </summary>
        [ProtoBuf.ProtoMember(8, IsRequired = false)]
        private string _businessId;
        [ProtoBuf.ProtoMember(9, IsRequired = false)]
        private string _userId;
        [ProtoBuf.ProtoMember(10, IsRequired = false)]
        private string _searchKey;
        [ProtoBuf.ProtoMember(11, IsRequired = false)]
        private string _phonenumber;
        [ProtoBuf.ProtoMember(12, IsRequired = false)]
        private string _serialnumber;
        
        [ProtoBuf.ProtoMember(13, IsRequired = false)]
        private string _version;
        [ProtoBuf.ProtoMember(14, IsRequired = false)]
        private string _succeed;
        [ProtoBuf.ProtoMember(15, IsRequired = false)]
        private string _errormessage;
        [ProtoBuf.ProtoMember(16, IsRequired = false)]
        private string _serialnumberex;
        [ProtoBuf.ProtoMember(17, IsRequired = false)]
        private string _devicemodel;
        
        [ProtoBuf.ProtoMember(18, IsRequired = false)]
        private string _osversion;
        [ProtoBuf.ProtoMember(19, IsRequired = false)]
        private string _memo;
        // Properties
        public string fromtype
        {
            get
            {
                return null;
            }
            set
            {
            }
        }
        
        public string deviceid
        {
            get
            {
                return null;
            }
            set
            {
            }
        }
        
        public string dataType
        {
            get
            {
                return null;
            }
            set
            {
            }
        }
        
        public string sourceModel
        {
            get
            {
                return null;
            }
            set
            {
            }
        }
        
        public string time
        {
            get
            {
                return null;
            }
            set
            {
            }
        }
        
        public string model
        {
            get
            {
                return null;
            }
            set
            {
            }
        }
        
        public string modelIndex
        {
            get
            {
                return null;
            }
            set
            {
            }
        }
        
        public string businessId
        {
            get
            {
                return null;
            }
            set
            {
            }
        }
        
        public string userId
        {
            get
            {
                return null;
            }
            set
            {
            }
        }
        
        public string searchKey
        {
            get
            {
                return null;
            }
            set
            {
            }
        }
        
        public string phonenumber
        {
            get
            {
                return null;
            }
            set
            {
            }
        }
        
        public string serialnumber
        {
            get
            {
                return null;
            }
            set
            {
            }
        }
        
        public string version
        {
            get
            {
                return null;
            }
            set
            {
            }
        }
        
        public string succeed
        {
            get
            {
                return null;
            }
            set
            {
            }
        }
        
        public string errormessage
        {
            get
            {
                return null;
            }
            set
            {
            }
        }
        
        public string serialnumberex
        {
            get
            {
                return null;
            }
            set
            {
            }
        }
        
        public string devicemodel
        {
            get
            {
                return null;
            }
            set
            {
            }
        }
        
        public string osversion
        {
            get
            {
                return null;
            }
            set
            {
            }
        }
        
        public string memo
        {
            get
            {
                return null;
            }
            set
            {
            }
        }
        
        // Methods
    
        public ReportInfo()
        {
        }
    
    }
    
}
