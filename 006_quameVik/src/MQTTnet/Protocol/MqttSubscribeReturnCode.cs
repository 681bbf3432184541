/*
 * SUBACK return codes: 0 to 2 grant that maximum QoS, and 128 marks failure.
 */
namespace MQTTnet.Protocol;

public enum MqttSubscribeReturnCode
{
	SuccessMaximumQoS0 = 0,
	SuccessMaximumQoS1 = 1,
	SuccessMaximumQoS2 = 2,
	Failure = 128
}
