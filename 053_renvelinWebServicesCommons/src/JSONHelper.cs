using System.IO;
using System.Runtime.Serialization.Json;
using System.Text;

namespace renvelin.Helpers {
    /// <summary>
    /// Writes a data contract as JSON text and reads it back.
    /// </summary>
    public static class JSONHelper {
        public static string Serialize<T>(T obj) {
            using (MemoryStream stream = new MemoryStream()) {
                new DataContractJsonSerializer(typeof(T)).WriteObject(stream, obj);
                return Encoding.UTF8.GetString(stream.ToArray());
            }
        }

        public static T Deserialize<T>(string json) {
            using (MemoryStream stream = new MemoryStream(Encoding.UTF8.GetBytes(json))) {
                return (T)new DataContractJsonSerializer(typeof(T)).ReadObject(stream);
            }
        }
    }
}
