/*
 * Payload format flag: 0 means unspecified bytes, 1 means character data.
 */
namespace MQTTnet.Protocol;

public enum MqttPayloadFormatIndicator
{
	Unspecified,
	CharacterData
}
