using System.IO;

namespace quameVik.CoreModule
{
    public static class skStreamExtensions
    {
        /// <summary>
        /// The text between &lt;tag&gt; and &lt;/tag&gt; in the stream's UTF-8 text; null when
        /// the tag is missing.
        /// </summary>
        public static string GetXmlTagContent(this MemoryStream ms, string tag)
        {
            string text = System.Text.Encoding.UTF8.GetString(ms.ToArray());
            int start = text.IndexOf("<" + tag + ">");
            int end = text.IndexOf("</" + tag + ">");
            if (start < 0 || end < start)
            {
                return null;
            }
            start += tag.Length + 2;
            return text.Substring(start, end - start);
        }
    }
}
