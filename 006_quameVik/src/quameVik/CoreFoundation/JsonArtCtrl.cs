using System.IO;
using Newtonsoft.Json.Linq;

namespace quameVik.CoreFoundation
{
    /// <summary>
    /// A JSON file of sections holding named values: read when made (a missing file gives an
    /// empty one), written back by Save.
    /// </summary>
    public class JsonArtCtrl
    {
        private readonly string mFile;
        private readonly JObject mRoot;

        public JsonArtCtrl(string file)
        {
            mFile = file;
            mRoot = File.Exists(file) ? JObject.Parse(File.ReadAllText(file)) : new JObject();
        }

        public long GetLong(string section, string key)
        {
            JToken value = mRoot[section]?[key];
            return value == null ? 0 : (long)value;
        }

        public void SetLong(string section, string key, long value)
        {
            if (!(mRoot[section] is JObject sec))
            {
                sec = new JObject();
                mRoot[section] = sec;
            }
            sec[key] = value;
        }

        public void Save()
        {
            File.WriteAllText(mFile, mRoot.ToString());
        }
    }
}
