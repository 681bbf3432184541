/*
 * Choice made when the pending queue is full: drop the oldest queued message or the new one.
 */
namespace MQTTnet.Server;

public enum MqttPendingMessagesOverflowStrategy
{
	DropOldestQueuedMessage,
	DropNewMessage
}
