/*
 * Logging sink: IsEnabled reports whether logging is on, and Publish takes a level, source,
 * message, parameters and an exception.
 */
using System;

namespace MQTTnet.Diagnostics;

public interface IMqttNetLogger
{
	bool IsEnabled { get; }

	void Publish(MqttNetLogLevel logLevel, string source, string message, object[] parameters, Exception exception);
}
