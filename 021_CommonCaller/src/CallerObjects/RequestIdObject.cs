/*
 * Serializable identifier for a caller request, carrying event, workflow, activity and module
 * details alongside the numeric id.
 */
namespace CommonCaller.CallerObjects
{
    using System.Runtime.Serialization;

    [DataContract]
    public class RequestIdObject
    {
        [DataMember]
        public int RequestId { get; set; }
        [DataMember]
        public string EventId { get; set; }
        [DataMember]
        public int WorkflowId { get; set; }
        [DataMember]
        public string ActivityName { get; set; }
        [DataMember]
        public int ModuleNumber { get; set; }

        /// <summary>
        /// Only the numeric RequestId is printed, which is what CallSession.ToString shows.
        /// </summary>
        public override string ToString()
        {
            return RequestId.ToString();
        }
    }
}
