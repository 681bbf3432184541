/*
 * Step marker whose only member is None, 0.
 */
namespace quameVik.Android;

public enum MqttStep
{
	None = 0
}
