/*
 * Ways a client disconnect is classed, Clean, NotClean or Takeover, numbered 0 to 2.
 */
namespace MQTTnet.Server;

public enum MqttClientDisconnectType
{
	Clean,
	NotClean,
	Takeover
}
