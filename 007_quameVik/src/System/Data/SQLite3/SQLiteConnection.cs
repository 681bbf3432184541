namespace System.Data.SQLite3
{
    /// <summary>
    /// A connection to one SQLite database. Part 008's WechatHeplerDB keeps one per instance; its
    /// bodies that would open and use it are empty, so it calls no member yet.
    /// </summary>
    public class SQLiteConnection
    {
    }
}
