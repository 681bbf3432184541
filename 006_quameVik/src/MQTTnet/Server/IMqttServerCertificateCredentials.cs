/*
 * Gives the password for a server certificate through a read-only property.
 */
namespace MQTTnet.Server;

public interface IMqttServerCertificateCredentials
{
	string Password { get; }
}
