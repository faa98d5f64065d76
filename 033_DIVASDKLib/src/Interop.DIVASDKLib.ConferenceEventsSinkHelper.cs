/*
 * Receives conference event callbacks via the _IDivaConferenceEvents interface and forwards each
 * one to its matching public delegate field.
 */
using System.Runtime.InteropServices;

namespace DIVASDKLib
{

    /// <summary>
    /// ClassInterfaceType.None exposes only the implemented _IDivaConferenceEvents interface to
    /// COM, not a generated class interface.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _IDivaConferenceEvents_SinkHelper : _IDivaConferenceEvents
    {
        public _IDivaConferenceEvents_OnVoiceStreamedEventHandler m_OnVoiceStreamedDelegate;
        public _IDivaConferenceEvents_OnRecordEndedEventHandler m_OnRecordEndedDelegate;
        public _IDivaConferenceEvents_OnMembersChangedEventHandler m_OnMembersChangedDelegate;
        public int m_dwCookie;
        public void OnVoiceStreamed(DivaSendVoiceEndReason reason)
        {
            // With no handler assigned, the callback is silently ignored instead of throwing.
            if (m_OnVoiceStreamedDelegate != null)
            {
                m_OnVoiceStreamedDelegate(reason);
                return;
            }
        }

        public void OnRecordEnded(DivaRecordEndReason reason)
        {
            if (m_OnRecordEndedDelegate != null)
            {
                m_OnRecordEndedDelegate(reason);
                return;
            }
        }

        public void OnMembersChanged()
        {
            if (m_OnMembersChangedDelegate != null)
            {
                m_OnMembersChangedDelegate();
                return;
            }
        }

        /// <summary>
        /// Internal, so only this assembly creates helpers; all delegates start null, so events are
        /// dropped until a field is assigned.
        /// </summary>
        internal _IDivaConferenceEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnVoiceStreamedDelegate = null;
            this.m_OnRecordEndedDelegate = null;
            this.m_OnMembersChangedDelegate = null;
        }
    }
}
