/*
 * Protocol versions numbered by the MQTT protocol level byte: 3 for 3.1, 4 for 3.1.1 and 5 for
 * 5.0, with Unknown as 0.
 */
namespace MQTTnet.Formatter;

public enum MqttProtocolVersion
{
	Unknown = 0,
	V310 = 3,
	V311 = 4,
	V500 = 5
}
