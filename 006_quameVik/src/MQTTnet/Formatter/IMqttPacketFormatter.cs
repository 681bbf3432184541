/*
 * Converts between packets and wire form: Decode turns a received packet into an MqttPacket, and
 * Encode turns a packet into a buffer.
 */
using MQTTnet.Adapter;
using MQTTnet.Packets;

namespace MQTTnet.Formatter;

public interface IMqttPacketFormatter
{
	MqttPacket Decode(ReceivedMqttPacket receivedMqttPacket);

	MqttPacketBuffer Encode(MqttPacket mqttPacket);
}
