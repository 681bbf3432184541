/*
 * Holds one MQTT message's method type, parsed and raw JSON, id and response flag.
 */
namespace quameVik.Android
{
    using System.Collections.Generic;

    public class MqttParams
    {
        public MqttMethodType MethodType = MqttMethodType.unknown;
        public Dictionary<object, object> Json = null;
        public string JsonString = string.Empty;
        public int MsgID = 0;
        public bool IsResponse = false;
    }
}
