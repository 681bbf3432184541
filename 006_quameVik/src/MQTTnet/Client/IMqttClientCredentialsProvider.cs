/*
 * Supplies a user name and password bytes for a client, each call given the client options.
 */
namespace MQTTnet.Client;

public interface IMqttClientCredentialsProvider
{
	string GetUserName(MqttClientOptions clientOptions);

	byte[] GetPassword(MqttClientOptions clientOptions);
}
