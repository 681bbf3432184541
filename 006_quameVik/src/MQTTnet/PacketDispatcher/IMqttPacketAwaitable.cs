/*
 * A pending wait for a packet that matches Filter, ended by Complete with the packet, by Fail with
 * an exception, or by Cancel.
 */
using System;
using MQTTnet.Packets;

namespace MQTTnet.PacketDispatcher;

public interface IMqttPacketAwaitable : IDisposable
{
	MqttPacketAwaitableFilter Filter { get; }

	void Cancel();

	void Complete(MqttPacket packet);

	void Fail(Exception exception);
}
