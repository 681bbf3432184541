/*
 * Exception for a sort order the code does not recognize; it carries the caller's message and sets
 * its own category.
 */
namespace SharePodLib.Exceptions
{
    public class UnknownSortOrderException : BaseSharePodLibException
    {
        #region Member Functions


        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public UnknownSortOrderException(string message)
            : base(message)
        {
            // The category comes from the string resource table, not from the caller.
            Category = StringResources.CategoryResources.VnsAnAVLe1c(556038);
        }

        #endregion
    }
}
