/*
 * Retain handling per subscription, 0 to 2: send retained messages on subscribe, only on a new
 * subscription, or never.
 */
namespace MQTTnet.Protocol;

public enum MqttRetainHandling
{
	SendAtSubscribe,
	SendAtSubscribeIfNewSubscriptionOnly,
	DoNotSendOnSubscribe
}
