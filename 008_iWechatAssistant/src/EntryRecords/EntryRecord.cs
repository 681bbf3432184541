/*
 * Protobuf-net contract for a single item with an integer id in member 1 and a string name in
 * member 2, exposed through get and set methods.
 */
using ProtoBuf;

namespace EntryRecords
{
    [ProtoContract]
    internal class EntryRecord
    {
        [ProtoMember(1)]
        private int id;

        [ProtoMember(2)]
        private string name;

        public int GetId()
        {
            return id;
        }

        public void SetId(int value)
        {
            id = value;
        }

        public string GetName()
        {
            return name;
        }

        public void SetName(string value)
        {
            name = value;
        }
    }
}
