/*
 * Outcomes of matching a topic against a filter: no match, a match, or which of the two inputs was
 * invalid.
 */
namespace MQTTnet;

public enum MqttTopicFilterCompareResult
{
	NoMatch,
	IsMatch,
	FilterInvalid,
	TopicInvalid
}
