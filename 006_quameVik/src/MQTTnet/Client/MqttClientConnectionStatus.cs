/*
 * Client connection states; Disconnected is 0, so a default value reads as disconnected.
 */
namespace MQTTnet.Client;

public enum MqttClientConnectionStatus
{
	Disconnected,
	Disconnecting,
	Connected,
	Connecting
}
