/*
 * Callback for extended authentication exchanges; each request arrives as a context and is handled
 * asynchronously.
 */
using System.Threading.Tasks;

namespace MQTTnet.Client;

public interface IMqttExtendedAuthenticationExchangeHandler
{
	Task HandleRequestAsync(MqttExtendedAuthenticationExchangeContext context);
}
