/*
 * Gives MQTTnet a user name and password held in settable properties, ignoring the client options
 * it passes in.
 */
namespace quameVik.Android
{
    using System.Text;
    using FlashAppUnionSDK;
    using MQTTnet.Client;

    public class MqttPassword : IMqttClientCredentialsProvider
    {
        private string _userName = string.Empty;

        private string _password = string.Empty;

        public string UserName
        {
            get { return _userName; }
            set { _userName = value; }
        }

        public string Password
        {
            get { return _password; }
            set { _password = value; }
        }

        public string GetUserName(MqttClientOptions clientOptions)
        {
            return _userName;
        }

        public byte[] GetPassword(MqttClientOptions clientOptions)
        {
            // The password is encoded as ASCII, so non-ASCII characters become '?' and an empty
            // password gives an empty array.
            return Encoding.ASCII.GetBytes(_password);
        }
    }
}
