// Stand-in for the obfuscator's string table that part 004's WorkspaceManager calls. It decodes
// nothing: each lookup gives a neutral name made from its number, such as "s1174".
internal static class StringTable
{
    internal static string LN9PKoKDFc(int id)
    {
        return "s" + id;
    }
}
