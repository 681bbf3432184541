/*
 * Exposes the TLS settings a client channel is opened with.
 */
namespace MQTTnet.Client;

public interface IMqttClientChannelOptions
{
	MqttClientTlsOptions TlsOptions { get; }
}
