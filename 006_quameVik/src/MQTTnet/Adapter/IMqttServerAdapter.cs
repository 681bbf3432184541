/*
 * Server transport contract: it is started with options and a logger, stopped by StopAsync, and
 * passes each client channel adapter to the ClientHandler callback.
 */
using System;
using System.Threading.Tasks;
using MQTTnet.Diagnostics;
using MQTTnet.Server;

namespace MQTTnet.Adapter;

public interface IMqttServerAdapter : IDisposable
{
	Func<IMqttChannelAdapter, Task> ClientHandler { get; set; }

	Task StartAsync(MqttServerOptions options, IMqttNetLogger logger);

	Task StopAsync();
}
