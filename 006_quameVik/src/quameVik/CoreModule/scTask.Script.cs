namespace quameVik.CoreModule
{
    /// <summary>
    /// What the script manager (BTPhone's frmScript) reads of a task besides Name.
    /// </summary>
    public partial class scTask
    {
        public string Id;

        public ScriptState state;
    }

    /// <summary>
    /// A task's state as the script manager shows it.
    /// </summary>
    public enum ScriptState
    {
        stRunning,
        stAvaliable
    }
}
