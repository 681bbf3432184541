/*
 * Protobuf-net contract holding a list of EntryRecord items as member 3 in group encoding; the
 * setter stores the given list reference without copying it.
 */
using System.Collections.Generic;
using ProtoBuf;
using EntryRecords;

namespace EntryContracts
{
    [ProtoContract]
    internal class EntryListHolder
    {
        [ProtoMember(3, DataFormat = DataFormat.Group)]
        private List<EntryRecord> itemList;

        public List<EntryRecord> GetItemList()
        {
            return itemList;
        }

        public void SetItemList(List<EntryRecord> value)
        {
            itemList = value;
        }
    }
}
