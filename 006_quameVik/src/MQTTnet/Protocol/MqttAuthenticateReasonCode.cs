/*
 * MQTT 5 authentication reason codes: 0 is success, 24 continue and 25 re-authenticate.
 */
namespace MQTTnet.Protocol;

public enum MqttAuthenticateReasonCode
{
	Success = 0,
	ContinueAuthentication = 24,
	ReAuthenticate = 25
}
