/*
 * Marks whether a packet was received (Inbound, 0) or sent (Outbound, 1).
 */
namespace MQTTnet.Diagnostics;

public enum MqttPacketFlowDirection
{
	Inbound,
	Outbound
}
