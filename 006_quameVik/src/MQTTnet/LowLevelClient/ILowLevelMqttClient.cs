/*
 * Packet-level client contract: a caller connects with options, exchanges raw MqttPackets through
 * SendAsync and ReceiveAsync, then disconnects. IsConnected reports the link state, and handlers
 * attached to InspectPackage receive packet inspection events. Every async call takes an optional
 * cancellation token.
 */
using System;
using System.Threading;
using System.Threading.Tasks;
using MQTTnet.Client;
using MQTTnet.Diagnostics;
using MQTTnet.Packets;

namespace MQTTnet.LowLevelClient;

public interface ILowLevelMqttClient : IDisposable
{
	bool IsConnected { get; }

	event Func<InspectMqttPacketEventArgs, Task> InspectPackage;

	Task ConnectAsync(MqttClientOptions options, CancellationToken cancellationToken = default(CancellationToken));

	Task DisconnectAsync(CancellationToken cancellationToken = default(CancellationToken));

	Task<MqttPacket> ReceiveAsync(CancellationToken cancellationToken = default(CancellationToken));

	Task SendAsync(MqttPacket packet, CancellationToken cancellationToken = default(CancellationToken));
}
