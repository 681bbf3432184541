// Stand-ins for namespaces that part 008's files import but take nothing from: the logger
// namespace of another program (no package serves it) and Google.Protobuf (no compiled line of
// the part uses it). Empty on purpose.
namespace AppUnion.LogerFactory { }
namespace Google.Protobuf.Collections { }
