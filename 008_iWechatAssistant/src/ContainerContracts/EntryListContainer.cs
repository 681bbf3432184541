/*
 * Protobuf-net contract that wraps a list of EntryDetail records, stored as member 3 in group
 * encoding and exposed through plain get and set methods.
 */
using System.Collections.Generic;
using ProtoBuf;
using DetailRecords;

namespace ContainerContracts
{
    [ProtoContract]
    internal class EntryListContainer
    {
        [ProtoMember(3, DataFormat = DataFormat.Group)]
        private List<EntryDetail> entryList;

        public List<EntryDetail> GetEntryList()
        {
            return entryList;
        }

        public void SetEntryList(List<EntryDetail> value)
        {
            entryList = value;
        }
    }
}
