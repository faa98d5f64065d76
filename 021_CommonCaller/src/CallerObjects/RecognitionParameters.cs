/*
 * Serializable bundle of six unsigned 16-bit speech recognition settings, set once by the
 * constructor and carried across service calls through its data contract.
 */
namespace CommonCaller.CallerObjects
{
    using System;
    using System.Runtime.Serialization;

    [DataContract]
    public class RecognitionParameters
    {
        [DataMember]
        public UInt16 NoInputTimeout { get; set; }
        [DataMember]
        public UInt16 SpeechIncompleteTimeout { get; set; }
        [DataMember]
        public UInt16 SpeechCompleteTimeout { get; set; }
        [DataMember]
        public UInt16 RecognitionTimeout { get; set; }
        [DataMember]
        public UInt16 SensitivityLevel { get; set; }
        [DataMember]
        public UInt16 ConfidenceThreshold { get; set; }

        /// <summary>
        /// Each argument fills the property in the same position; all six share the UInt16 type, so
        /// the compiler does not catch swapped arguments, and each value ranges from 0 to 65535.
        /// </summary>
        public RecognitionParameters(UInt16 noInputTimeout, UInt16 speechIncompleteTimeout, UInt16 speechCompleteTimeout, UInt16 recognitionTimeout, UInt16 sensitivityLevel, UInt16 confidenceThreshold)
        {
            this.NoInputTimeout = noInputTimeout;
            this.SpeechIncompleteTimeout = speechIncompleteTimeout;
            this.SpeechCompleteTimeout = speechCompleteTimeout;
            this.RecognitionTimeout = recognitionTimeout;
            this.SensitivityLevel = sensitivityLevel;
            this.ConfidenceThreshold = confidenceThreshold;
        }
    }
}
