/*
 * Declares three exception types that add no members and only pass a message and optional inner
 * exception to their base constructors; two derive directly from ApplicationException.
 */
namespace System.Data.SQLite3
{
    public class SQLiteSyntaxException : ApplicationException
    {
        public SQLiteSyntaxException(string message) : base(message)
        {
        }

        public SQLiteSyntaxException(string message, Exception cause) : base(message, cause)
        {
        }
    }

    public class SQLiteExecutionException : ApplicationException
    {
        public SQLiteExecutionException(string message) : base(message)
        {
        }

        public SQLiteExecutionException(string message, Exception cause) : base(message, cause)
        {
        }
    }

    /// <summary>
    /// Derives from SQLiteExecutionException, so any catch of SQLiteExecutionException also
    /// receives this type.
    /// </summary>
    public class SQLiteBusyException : SQLiteExecutionException
    {
        public SQLiteBusyException(string message) : base(message)
        {
        }

        public SQLiteBusyException(string message, Exception cause) : base(message, cause)
        {
        }
    }
}
