using System.Windows.Forms;
using System.IO;
using System.Runtime.InteropServices;


namespace IconEntries
{
    /// <summary>
    /// With Pack = 2 the layout is four bytes, two ushorts and two uints, sixteen bytes in all with
    /// no padding.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 2), Attribution.Author("Doe, Jane")]
    internal struct IconDirEntry
    {
        public byte Width;
        public byte Height;
        public byte ColorCount;
        public byte Reserved;
        public ushort Planes;
        public ushort BitCount;
        public uint BytesInRes;
        public uint ImageOffset;
        public IconDirEntry(Stream stream) : this()
        {
        }
        /// <summary>
        /// GetEntry always returns null, so callers must handle a missing entry.
        /// </summary>
        public ciEEVMEfmJYb7hAqlQy.VEJiwuE8GsjJBwGAXOe GetEntry()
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
