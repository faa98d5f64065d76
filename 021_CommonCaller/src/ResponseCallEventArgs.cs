using System;
using System.Resources;
using CommonCaller.CallerObjects;

namespace CommonCaller
{
    /// <summary>
    /// Extended Class for recieving event
    /// </summary>
    public class ResponseCallEventArgs : CallEventArgs
    {
        /// <summary>
        /// Response Type Enumeration,      see <see cref="UserReponseType"/>
        /// </summary>
        public UserReponseType ResponseType { get; set; }

        /// <summary>
        /// Respnose Value
        /// </summary>
        public string ResponseValue { get; set; }


        /// <summary>
        /// Exetended Call Event Argument for receiving event.
        /// </summary>
        /// <param name="cr">
        /// <see cref="CallSession"/>
        /// </param>
        /// <param name="responseType">
        /// User Response Type, see <see cref="UserReponseType"/>
        /// </param>
        /// <param name="responseValue">
        /// User Response Value
        /// </param>
        public ResponseCallEventArgs(CallSession cr, UserReponseType responseType, string responseValue) : base(cr)
        {
            // The response type decides how ResponseValue is read; a DTMF response is matched
            // digit by digit by GetDTMFAction.
            ResponseType = responseType;
            // May be null or empty; nothing here checks the value before it reaches handlers.
            ResponseValue = responseValue;
        }
    }
}
