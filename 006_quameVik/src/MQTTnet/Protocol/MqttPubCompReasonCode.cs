/*
 * PUBCOMP reason codes; 146 reports that the packet identifier was not found.
 */
namespace MQTTnet.Protocol;

public enum MqttPubCompReasonCode
{
	Success = 0,
	PacketIdentifierNotFound = 146
}
