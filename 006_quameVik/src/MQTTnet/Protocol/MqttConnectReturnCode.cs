/*
 * MQTT 3.1.1 CONNACK return codes; only 0 accepts the connection, and 1 to 5 each name a reason
 * for refusal.
 */
namespace MQTTnet.Protocol;

public enum MqttConnectReturnCode
{
	ConnectionAccepted = 0,
	ConnectionRefusedUnacceptableProtocolVersion = 1,
	ConnectionRefusedIdentifierRejected = 2,
	ConnectionRefusedServerUnavailable = 3,
	ConnectionRefusedBadUsernameOrPassword = 4,
	ConnectionRefusedNotAuthorized = 5
}
