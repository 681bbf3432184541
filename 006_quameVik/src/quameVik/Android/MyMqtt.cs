using MQTTnet;
using MQTTnet.Client;
using MQTTnet.Server;
using System.Collections.Generic;
using System.Linq;

namespace quameVik.Android
{
public class MyMqtt
{
    static MQTTnet.Diagnostics.MqttNetEventLogger MqttNetEventLogger;
    static MQTTnet.MqttFactory factory;
    static object lockerMqtt = new object();
    static Dictionary<string, MqttRTCClient> DictMqtt = new Dictionary<string, MqttRTCClient>();

    public static MQTTnet.MqttFactory Factory
    {
        get
        {
            return factory;
        }
    }

    /// <summary>
    /// A single factory, wired to one event logger, is shared by every broker client the process
    /// creates.
    /// </summary>
    static MyMqtt()
    {
        //---------------------------日志--------------------------------
        MqttNetEventLogger = new MQTTnet.Diagnostics.MqttNetEventLogger();
        MqttNetEventLogger.LogMessagePublished += MqttNetEventLogger_LogMessagePublished;
        factory = new MQTTnet.MqttFactory(MqttNetEventLogger);
    }

    private static void MqttNetEventLogger_LogMessagePublished(object sender, MQTTnet.Diagnostics.MqttNetLogMessagePublishedEventArgs e)
    {
    }

    /// <summary>
    /// Builds a new client on every call; it is not added to the registry that DisposeAll clears.
    /// </summary>
    public static MqttRTCClient GetClient(MqttDeviceType deviceType, MqttFeatureType featureType,
        RTCMode mode, string targetID, string clientID)
    {
        var client = new MqttRTCClient(deviceType, featureType, mode, targetID, clientID);
        return client;
    }
    /// <summary>
    /// Disposes every registered client, then empties the registry, all under its lock.
    /// </summary>
    public static void DisposeAll()
    {
        lock (lockerMqtt)
        {
            foreach (var client in DictMqtt.Values.ToList())
            {
                client.Dispose();
            }
            DictMqtt.Clear();
        }
    }

    static void MyLogEvent(string tag, string message, bool show = true)
    {
    }
}
}
