/*
 * Builds the channel adapter a client uses, from its options, a packet inspector and a logger.
 */
using MQTTnet.Client;
using MQTTnet.Diagnostics;

namespace MQTTnet.Adapter;

public interface IMqttClientAdapterFactory
{
	IMqttChannelAdapter CreateClientAdapter(MqttClientOptions options, MqttPacketInspector packetInspector, IMqttNetLogger logger);
}
