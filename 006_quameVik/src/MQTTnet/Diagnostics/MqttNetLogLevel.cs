/*
 * Log severities rise from Verbose at 0 to Error at 3, so comparing the numbers orders them.
 */
namespace MQTTnet.Diagnostics;

public enum MqttNetLogLevel
{
	Verbose,
	Info,
	Warning,
	Error
}
