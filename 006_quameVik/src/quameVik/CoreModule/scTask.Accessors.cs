namespace quameVik.CoreModule
{
    /// <summary>
    /// What only 007's copy of scTask held (that copy stays out of the build): accessors with
    /// empty bodies.
    /// </summary>
    public partial class scTask
    {
        public string TaskPathGet()
        {
            return null;
        }

        public void TaskPathSet(string value)
        {
        }

        public scActionInfo ScriptGet()
        {
            return null;
        }

        public void ScriptSet(scActionInfo value)
        {
        }

        public bool IsUpdateGet()
        {
            return true;
        }

        public void IsUpdateSet(bool value)
        {
        }
    }
}
