using System;
using System.Collections.Generic; 

namespace quameVik.Device
{
	public class MBFileRecordCompare : IComparer<MBFileRecord>
	{
        // Methods
        public int Compare(MBFileRecord x, MBFileRecord y)
        {
            // When either file name is null the records count as equal, so such records do not
            // sort to one end.
            if (x.FileName != null && y.FileName != null)
            {
                // CompareTo uses the current culture, so the order depends on the machine's
                // locale.
                return x.FileName.CompareTo(y.FileName);
            }
            return 0;
        }
	}
}
