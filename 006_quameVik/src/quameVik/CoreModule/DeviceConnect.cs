using System;
using System.IO;
using System.Net;
using System.Text;
using System.Xml.Serialization;
using quameVik.CoreFoundation;

namespace quameVik.CoreModule
{
    /// <summary>
    /// The connection that the usage statistics (skActionHelper) are posted through. It is
    /// connected when settings.ini ([Param] ActionUrl, in the application folder) gives the address
    /// to post to.
    /// </summary>
    public class DeviceConnect
    {
        private static readonly DeviceConnect mInstance = new DeviceConnect();
        private readonly DeviceConnectChannel mChannel = new DeviceConnectChannel();

        public static DeviceConnect Instance()
        {
            return mInstance;
        }

        public bool IsConnect
        {
            get { return !string.IsNullOrEmpty(mChannel.Url); }
        }

        /// <summary>
        /// The channel that posts; null while not connected.
        /// </summary>
        public DeviceConnectChannel Channel
        {
            get { return IsConnect ? mChannel : null; }
        }
    }

    public class DeviceConnectChannel
    {
        public int Port { get; set; }

        /// <summary>
        /// The address to post to, read from settings.ini on each use.
        /// </summary>
        public string Url
        {
            get { return IniHelper.GetValue<string>("Param", "ActionUrl", string.Empty, Path.Combine(Folder.AppFolder, "settings.ini")); }
        }

        /// <summary>
        /// The item as XML.
        /// </summary>
        public MemoryStream GetXmlData(skActionItem item)
        {
            MemoryStream ms = new MemoryStream();
            new XmlSerializer(typeof(skActionItem)).Serialize(ms, item);
            return ms;
        }

        /// <summary>
        /// Posts the stream's bytes to Url and puts the server's reply in the stream in their
        /// place. When no reply comes, the stream holds ErrMsg 999 (network failure) and 999 is
        /// returned; 0 otherwise.
        /// </summary>
        public int PostActionData(MemoryStream data)
        {
            byte[] reply;
            int result = 0;
            try
            {
                using (WebClient client = new WebClient())
                {
                    client.Headers[HttpRequestHeader.ContentType] = "text/xml; charset=utf-8";
                    reply = client.UploadData(Url, "POST", data.ToArray());
                }
            }
            catch (Exception)
            {
                result = 999;
                reply = Encoding.UTF8.GetBytes("<ErrMsg>999</ErrMsg>");
            }
            data.SetLength(0);
            data.Write(reply, 0, reply.Length);
            return result;
        }
    }
}
