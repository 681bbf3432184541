/*
 * Delivery guarantee levels; the values 0, 1 and 2 are the QoS numbers used on the wire.
 */
namespace MQTTnet.Protocol;

public enum MqttQualityOfServiceLevel
{
	AtMostOnce,
	AtLeastOnce,
	ExactlyOnce
}
