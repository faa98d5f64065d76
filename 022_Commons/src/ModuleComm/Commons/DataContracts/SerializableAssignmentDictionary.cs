/*
 * Makes a dictionary from int to lists of IncidentAssignment a WCF collection contract whose
 * entries serialize as "key" and "val"; it can start empty or copy a given dictionary.
 */
using System;
using System.Collections.Generic;

namespace ModuleComm.Commons.DataContracts
{
    #region Serializable Dictionary class

    [System.Runtime.Serialization.CollectionDataContract(KeyName = "key", ValueName = "val")]
    public class SerializableAssignmentDictionary : Dictionary<int, List<IncidentAssignment>>
    {
        public SerializableAssignmentDictionary(IDictionary<int, List<IncidentAssignment>> dic)
            : base(dic)
        {

        }

        public SerializableAssignmentDictionary()
            : base()
        {

        }

    }

    #endregion
}
