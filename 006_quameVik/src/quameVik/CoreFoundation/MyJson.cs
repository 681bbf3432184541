using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json;
using Newtonsoft.Json.Serialization;

namespace quameVik.CoreFoundation
{
    /// <summary>
    /// JSON text of an object and back (Newtonsoft.Json), as 006's Android classes call it. Only
    /// values that can be read back are written: properties without a setter (such as
    /// MySetting.TrustDevice.DeviceJson, the object's own JSON) are left out.
    /// </summary>
    public static class MyJson
    {
        private static readonly JsonSerializerSettings Settings = new JsonSerializerSettings { ContractResolver = new WritableOnlyResolver() };

        public static string ToJsonString(object obj)
        {
            return JsonConvert.SerializeObject(obj, Settings);
        }

        public static T FromJson<T>(string json)
        {
            return JsonConvert.DeserializeObject<T>(json, Settings);
        }

        private class WritableOnlyResolver : DefaultContractResolver
        {
            protected override IList<JsonProperty> CreateProperties(System.Type type, MemberSerialization memberSerialization)
            {
                return base.CreateProperties(type, memberSerialization).Where(p => p.Writable).ToList();
            }
        }
    }
}
