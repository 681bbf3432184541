using System;
using System.Collections;
using System.Collections.Generic;

namespace WeiboSupport
{
    internal class WeiboParameterComparer : IComparer<quameVik.CoreFoundation.WeiboParameter>
    {
        // Methods
    
        public int Compare(quameVik.CoreFoundation.WeiboParameter a, quameVik.CoreFoundation.WeiboParameter b)
        {
            // String.Compare sorts nulls before any other name and uses the current culture, so
            // the order can differ between machines.
            return System.String.Compare(a.Name, b.Name);
        }
    }
}
