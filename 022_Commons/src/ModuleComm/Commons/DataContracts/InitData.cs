using System.Collections.Generic;
using System.Runtime.Serialization;

namespace ModuleComm.Commons.DataContracts
{
    /// <summary>
    /// this class hold the data needed for initial the client
    /// </summary>
    [KnownType(typeof(SerializableDictionary))]
    [DataContract]
    public class InitData
    {
        [DataMember]
        public string _serverAddress;

        [DataMember]
        public string _serverPort;

        /// <summary>
        /// set the dictionary
        /// </summary>
        [DataMember]
        SerializableDictionary _dic;
        public void SetDictionary(Dictionary<string, string> dic)
        {
            this._dic = new SerializableDictionary(dic);
        }
        /// <summary>
        /// get the dictionary
        /// </summary>
        /// <returns></returns>
        public Dictionary<string, string> GetDictionary()
        {
            return this._dic;
        }

    }
}
