/*
 * PUBREL reason codes; 146 reports that the packet identifier was not found.
 */
namespace MQTTnet.Protocol;

public enum MqttPubRelReasonCode
{
	Success = 0,
	PacketIdentifierNotFound = 146
}
