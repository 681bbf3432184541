/*
 * Protobuf-net contract for one record holding an integer code as member 1 and a text label as
 * member 2, read and written through get and set methods.
 */
using ProtoBuf;

namespace DetailRecords
{
    [ProtoContract]
    internal class EntryDetail
    {
        [ProtoMember(1)]
        private int code;

        [ProtoMember(2)]
        private string label;

        public int GetCode()
        {
            return code;
        }

        public void SetCode(int value)
        {
            code = value;
        }

        public string GetLabel()
        {
            return label;
        }

        public void SetLabel(string value)
        {
            label = value;
        }
    }
}
