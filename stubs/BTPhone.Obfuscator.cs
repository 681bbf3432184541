// Stand-ins for the obfuscator's runtime that parts 006 and 007 (the BTPhone assembly) call. They
// decode nothing: the init calls do nothing, and each string lookup gives a neutral name made
// from its number, such as "s25488".

namespace clsNfCW5ihgrTfMGr2t
{
    internal static class nOa5GrWG2nyJB8Fnt2P
    {
        internal static void v9ZQY6KoVGu() { }

        internal static string F4uQYdPRqYq(int id)
        {
            return "s" + id;
        }
    }
}

namespace y9PjTNW3rcx1SeCbcKR
{
    internal static class KHvKkEWnxThWyInMhbu
    {
        internal static void RISCBdWz10l3S() { }
    }
}

namespace kW3qYnNsGYLQNfRbwIa
{
    internal static class hfdVIXNjRblYhKpN9Tq
    {
        internal static string CaVoaVGJLoA(int id)
        {
            return "s" + id;
        }
    }
}
