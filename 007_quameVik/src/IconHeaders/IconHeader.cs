using System.Windows.Forms;
using System.IO;
using System.Runtime.InteropServices;


namespace IconHeaders
{
    /// <summary>
    /// Pack = 2 keeps the fields on two-byte boundaries, so the six ushort words lie back to back
    /// in twelve bytes.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 2), Attribution.Author("Doe, Jane")]
    internal struct IconHeader
    {
        public ushort Word1;
        public ushort Word2;
        public ushort Word3;
        public ushort Word4;
        public ushort Word5;
        public ushort Word6;
        /// <summary>
        /// ID always returns 0 here and does not read any of the words.
        /// </summary>
        public ushort ID
        {
            get
            {
                return 0;
            }
        }
        public IconHeader(Stream stream) : this()
        {
        }
        /// <summary>
        /// GetInfo always returns null, so callers must handle a missing info object.
        /// </summary>
        public hoI1wwEX2Q0mSdHsGbM.FOQMOqElaCArdilDHOW GetInfo()
        {
            return null;
        }
        
        // Methods
        public void Read(Stream stream)
        {
        }
        
        public void Write(Stream stream)
        {
        }
    }

}
