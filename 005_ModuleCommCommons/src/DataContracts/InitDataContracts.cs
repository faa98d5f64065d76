/*
 * Carries a server address, a server port and a string-to-string dictionary as a WCF data
 * contract. The dictionary is kept as a SerializableDictionary, whose collection contract writes
 * each entry as a "key"/"val" pair; the KnownType attribute lets the serializer accept that type
 * in the private member.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace ModuleComm.Commons.DataContracts
{
    /// <summary>
    /// 
    /// </summary>
    [KnownType(typeof(SerializableDictionary))]
    [DataContract]
    public class InitData
    {

        /// <summary>
        /// 
        /// </summary>
        [DataMember]
        public string _serverAddress;

        /// <summary>
        /// 
        /// </summary>
        [DataMember]
        public string _serverPort;

        /// <summary>
        /// 
        /// </summary>
        [DataMember]
        private SerializableDictionary _dic;

        /// <summary>
        /// 
        /// </summary>
        /// <param name="dic"></param>
        public void SetDictionary(Dictionary<string, string> dic)
        {
            // Copies the caller's entries into a new instance, so later changes to the caller's
            // dictionary are not seen here; a null argument makes the base Dictionary constructor
            // throw ArgumentNullException.
            _dic = new SerializableDictionary(dic);
        }

        /// <summary>
        /// 
        /// </summary>
        /// <returns></returns>
        public Dictionary<string, string> GetDictionary()
        {
            // Returns the stored instance itself, not a copy, so edits by the caller change this
            // object; it is null until SetDictionary runs or deserialization fills it.
            return _dic;
        }
    }

    /// <summary>
    /// 
    /// </summary>
    [CollectionDataContract(KeyName = "key", ValueName = "val")]
    public class SerializableDictionary : Dictionary<string, string>
    {

        /// <summary>
        /// 
        /// </summary>
        /// <param name="dic"></param>
        public SerializableDictionary(IDictionary<string, string> dic) : base(dic) { }

        /// <summary>
        /// 
        /// </summary>
        public SerializableDictionary() : base() { }
    }
}
