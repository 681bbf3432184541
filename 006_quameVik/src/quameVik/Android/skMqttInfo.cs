/*
 * Credential holder: MQTT username, password and client, all plain strings.
 */
namespace quameVik.Android
{
	public class skMqttInfo
	{
		public string username;

		public string password;

		public string client;
	}
}
