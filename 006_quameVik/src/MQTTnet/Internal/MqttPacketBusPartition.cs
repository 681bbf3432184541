/*
 * Names the three partitions of a packet bus: data, control and health.
 */
namespace MQTTnet.Internal;

public enum MqttPacketBusPartition
{
	Data,
	Control,
	Health
}
