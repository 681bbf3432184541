/*
 * Data holder whose fields are all strings set to empty, so none is null unless a caller assigns
 * null; even size and insert time are kept as text.
 */
using System;

namespace quameVik.Update
{
    public class TuiDebRequest
    {
        public string id = string.Empty;
        public string VerCode = string.Empty;
        public string Version = string.Empty;
        public string Channel = string.Empty;
        public string Url = string.Empty;
        public string Inserttime = string.Empty;
        public string Hashvalue = string.Empty;
        public string Appname = string.Empty;
        public string Size = string.Empty;
    }
    
}
