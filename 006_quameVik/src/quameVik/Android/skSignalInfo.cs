/*
 * Signaling endpoints per transport (ws, wss, tcp), a ttl and two MQTT credential sets.
 */
namespace quameVik.Android
{
	public class skSignalInfo
	{
		public string ws;

		public string wss;

		public string tcp;

		public long ttl;

		public skMqttInfo node;

		public skMqttInfo source;
	}
}
