/*
 * Runs one phone call on a Diva SDK call object for its owning CallHost, turning CallerAction
 * objects into SDK calls and SDK events into owner callbacks. SetOwner must run before
 * InitHandler, which reads the session from the owner, creates the call from the DivaInstance it
 * is given and subscribes the event handlers. Actions reach the typed ExecuteAction overloads
 * through the action's visit method. Dialing and playback run in local asynchronous mode and
 * report back through events, while sending DTMF and recording switch the call to synchronous mode
 * while they run. Each step is logged with the session.
 */
namespace DialogicCaller
{
    using System;
    using System.Text;

    using AbstractCaller;

    using CommonCaller;
    using CommonCaller.CallerObjects;

    using DIVASDKLib;

    public class DialogicCallerHandler : ICallerHandler, ICallerActionsExecuter, IDisposable
    {
        private DivaCall CallObj;
        private int DisplayChannel;

        /// <summary>
        /// Receives every outcome this handler reports: connect, disconnect, playback, DTMF and
        /// recording results.
        /// </summary>
        private CallHost m_Owner;

        private CallSession m_CallSession;

        public DialogicCallerHandler()
        {
        }

        ~DialogicCallerHandler()
        {
            brilaVik.Logger.TextLogger.Append(brilaVik.Logger.TextLogger.Level.INFO, String.Format("!![DEBUG] Destructor of CallHandler was called"));
        }

        public void SetOwner(CallHost owner)
        {
            this.m_Owner = owner;
            this.DisplayChannel = owner.ID;
        }

        /// <summary>
        /// Needs SetOwner first, since it reads m_Owner; Inst must be a DivaInstance or the cast
        /// throws. Returns 0 on every path that completes.
        /// </summary>
        public int InitHandler(object Inst)
        {
            this.m_CallSession = this.m_Owner.CallSessionAssigned;
            this.CallObj = (DivaCall)((DivaInstance)Inst).CreateCall();
            // Local asynchronous mode is the resting mode: the synchronous steps below switch away
            // from it and then set it back.
            CallObj.AsyncMode = DivaCallAsyncTypes.divaCallAsyncLocal;
            CallObj.OnConnected += CallObj_OnConnected;
            CallObj.OnDisconnected += CallObj_OnDisconnected;
            CallObj.OnVoiceStreamed += CallObj_OnVoiceStreamed;
            CallObj.OnToneReceived += CallObj_OnToneReceived;
            CallObj.OnCallProgress += CallObj_OnCallProgress;
            CallObj.OnRecordEnded += CallObj_OnRecordEnded;
            return 0;
        }

        private void CallObj_OnRecordEnded(DivaRecordEndReason Reason)
        {
            brilaVik.Logger.TextLogger.Append(brilaVik.Logger.TextLogger.Level.INFO, String.Format("[Dialogic] Record Ended, Reason: {0}", Reason.ToString()));
        } //CallObj_OnRecordEnded

        /// <summary>
        /// bWrapped is passed to the owner as it arrives; the failure path of PlayAudioAction sends
        /// 0 through the same callback.
        /// </summary>
        void CallObj_OnVoiceStreamed(int bWrapped)
        {
            brilaVik.Logger.TextLogger.Append(brilaVik.Logger.TextLogger.Level.INFO, String.Format("[Dialogic] Voice Ended, Session: {0}", this.m_CallSession));
            this.m_Owner.OnVoicePlayed(bWrapped);
        }

        /// <summary>
        /// The tone byte becomes a one-character string through ASCII, so a byte for the digit 5
        /// reaches the owner as "5"; bytes above 127 decode as "?".
        /// </summary>
        private void CallObj_OnToneReceived(Byte cTone)
        { //Handle the event.
            System.Text.Encoding encode = System.Text.Encoding.ASCII;
            string returnDtmf = encode.GetString(new byte[] { cTone });
            brilaVik.Logger.TextLogger.Append(brilaVik.Logger.TextLogger.Level.INFO, String.Format("[Dialogic] DTMF recieved from phone Session: {0}, Value: {1}", this.m_CallSession, returnDtmf));
            this.m_Owner.OnDetectedUserResponse(this, UserReponseType.DTMF, returnDtmf);
        }

        /// <summary>
        /// Only logged and never forwarded to the owner; the code labels 10 as Proceeding and 3 as
        /// Ringing, and any other value as Unknown State.
        /// </summary>
        private void CallObj_OnCallProgress(int State)
        {
            string strState = "Unknown State";
            if (State == 10)
            {
                strState = "Proceeding";
            }
            else if (State == 3)
            {
                strState = "Ringing";
            }
            brilaVik.Logger.TextLogger.Append(brilaVik.Logger.TextLogger.Level.INFO, String.Format("[Dialogic] Call Progress, Session: {0}, State {1}", this.m_CallSession, strState));
        }

        private void CallObj_OnDisconnected()
        {
            // The reason is read once and used for both the translated result and the text passed
            // to the owner.
            DivaDiscReason discReason = this.CallObj.DisconnectReason;
            brilaVik.Logger.TextLogger.Append(brilaVik.Logger.TextLogger.Level.INFO, String.Format("[Dialogic] Call Disonnected, Session: {0}, Reason: {1}", this.m_CallSession, this.CallObj.DisconnectReason.ToString()));
            CallObj.AsyncMode = DivaCallAsyncTypes.divaCallAsyncNone;

            // The owner is notified after the call leaves async mode and before SignalEvents is
            // cleared.
            this.m_Owner.OnCallDisconnected(TranslateResult(discReason), discReason.ToString());

            CallObj.SignalEvents = DivaUpdateFlags.divaOnCallNone;
        }

        /// <summary>
        /// Maps seven disconnect reasons to dial results, for example divaDiscUserBusy to
        /// USER_BUSY; any other reason becomes OTHER.
        /// </summary>
        private EDialActionResult TranslateResult(DivaDiscReason divaReason)
        {
            switch (divaReason)
            {
                case DivaDiscReason.divaDiscUserReject:
                    return EDialActionResult.USER_REJECTED;
                case DivaDiscReason.divaDiscUserBusy:
                    return EDialActionResult.USER_BUSY;
                case DivaDiscReason.divaDiscResourceSendingLocalReject:
                    return EDialActionResult.NETWORK_CONGESTED;
                case DivaDiscReason.divaDiscResourceFailureLocalSide:
                    return EDialActionResult.PROVIDER_FAILURE;
                case DivaDiscReason.divaDiscDisplayGone:
                    return EDialActionResult.PROVIDER_DISCONNECTED;
                case DivaDiscReason.divaDiscLineSideDisconnect:
                    return EDialActionResult.LINE_DISCONNECTED;
                case DivaDiscReason.divaDiscTransmissionError:
                    return EDialActionResult.TRANSMISSION_ERROR;
                default:
                    return EDialActionResult.OTHER;
            }
        }

        private void CallObj_OnConnected()
        {
            brilaVik.Logger.TextLogger.Append(brilaVik.Logger.TextLogger.Level.INFO, String.Format("[Dialogic] Call Connected, Session: {0}, CallState: {1}", this.m_CallSession, this.CallObj.CallState.ToString()));
            this.m_Owner.OnCallConnected();
        }

        /// <summary>
        /// The Disconnect result is only logged, so a failed disconnect still leaves the call in
        /// synchronous mode and tells the owner nothing.
        /// </summary>
        public void Terminate()
        {
            DivaResultCodes result = this.CallObj.Disconnect();
            brilaVik.Logger.TextLogger.Append(brilaVik.Logger.TextLogger.Level.INFO, String.Format("[Dialogic] Call Terminate Method Called, Session: {0}, Result: {1}", this.m_CallSession, result.ToString()));
            CallObj.AsyncMode = DivaCallAsyncTypes.divaCallAsyncNone;
        }

        /// <summary>
        /// Hands this handler to the action's visit method as the executer, which routes the action
        /// to one of the typed overloads.
        /// </summary>
        public void ExecuteAction(CallerAction action)
        {
            action.visit(this);
        }

        /// <summary>
        /// Only a failed Connect calls the owner here; with divaResultOK this method reports
        /// nothing.
        /// </summary>
        public void ExecuteAction(DialAction action)
        {
            DivaResultCodes result = this.CallObj.Connect(action.PhoneNumber, DivaCallTypes.divaCallVoice);
            brilaVik.Logger.TextLogger.Append(brilaVik.Logger.TextLogger.Level.INFO, String.Format("[Dialogic] Executing DialAction, Session: {0}, Result: {1}", this.m_CallSession, result.ToString()));

            if (result != DivaResultCodes.divaResultOK)
            {
                this.m_Owner.OnCallInitiatedError();
            }
        }

        public void ExecuteAction(PlayAudioAction action)
        {
            brilaVik.Logger.TextLogger.Append(brilaVik.Logger.TextLogger.Level.INFO, String.Format("[Dialogic] Executing PlayAudioAction, Session: {0}", this.m_CallSession));
            Object temp = null;
            // PlayInfinite is passed to the SDK as 1 or 0.
            int playInf = action.PlayInfinite ? 1 : 0;
            // The empty string and the out value are placeholders in the SendVoiceFilesEx call;
            // temp is not read afterwards.
            DivaResultCodes result = CallObj.SendVoiceFilesEx(action.WavFilePath, "", out temp, DivaAudioFmt.divaAudioFmtPCM8kHz16bMono, playInf, 0);

            // The owner is told playback started only when the call succeeds; a failed send is
            // logged and reported to the owner as ended playback.
            if (result == DivaResultCodes.divaResultOK)
            {
                this.m_Owner.OnVoicePlaying();
            }
            else
            {
                brilaVik.Logger.TextLogger.Append(brilaVik.Logger.TextLogger.Level.ERROR, String.Format("[Dialogic] Failed Executing PlayAudioAction, Session: {0}, Result: {1}", this.m_CallSession, result.ToString()));
                this.m_Owner.OnVoicePlayed(0);
            }
        }

        public void ExecuteAction(GetDTMFAction action)
        {
            brilaVik.Logger.TextLogger.Append(brilaVik.Logger.TextLogger.Level.INFO, String.Format("[Dialogic] Executing GetDTMFAction, Session: {0}", this.m_CallSession));
        }

        public void ExecuteAction(SendDTMFAction action)
        {
            brilaVik.Logger.TextLogger.Append(brilaVik.Logger.TextLogger.Level.INFO, String.Format("[Dialogic] Executing SendDTMFAction, Session: {0}, Digits {1}", this.m_CallSession, action.DigitsToSend));
            // Null or empty digits skip the SDK entirely, with no owner callback.
            if (!String.IsNullOrEmpty(action.DigitsToSend))
            {
                // SendDigits runs in synchronous mode, and local async mode is restored afterwards
                // whatever the result.
                this.CallObj.AsyncMode = DivaCallAsyncTypes.divaCallAsyncNone;
                DivaResultCodes result = this.CallObj.SendDigits(action.DigitsToSend);
                // A failed send is only logged; the owner is not told.
                if (result != DivaResultCodes.divaResultOK)
                {
                    brilaVik.Logger.TextLogger.Append(brilaVik.Logger.TextLogger.Level.ERROR, String.Format("[Dialogic] Failed Executing SendDTMFAction, Session: {0}, Digits {1}, Result: {2}", this.m_CallSession, action.DigitsToSend, result.ToString()));
                }
                this.CallObj.AsyncMode = DivaCallAsyncTypes.divaCallAsyncLocal;
            }
        }

        public void ExecuteAction(RecordVoiceAction action)
        {
            brilaVik.Logger.TextLogger.Append(brilaVik.Logger.TextLogger.Level.INFO, String.Format("[Dialogic] Executing RecordVoiceAction, Session: {0}", this.m_CallSession));
            // Synchronous mode makes RecordVoiceFile return once recording is over, so the outcome
            // can be reported straight away instead of through OnRecordEnded, which only logs.
            CallObj.AsyncMode = DivaCallAsyncTypes.divaCallAsyncNone;
            // A failed recording is logged and reported to the owner with its result code.
            DivaResultCodes result = CallObj.RecordVoiceFile(action.RecordFilePath, DivaAudioFmt.divaAudioFmtWAVUlaw8, action.MaxSeconds, 0, action.DigitsToStop);
            // Async mode is restored before the result check, so both the failure path and the
            // success path leave the call in local async mode.
            CallObj.AsyncMode = DivaCallAsyncTypes.divaCallAsyncLocal;
            if (result != DivaResultCodes.divaResultOK)
            {
                brilaVik.Logger.TextLogger.Append(brilaVik.Logger.TextLogger.Level.ERROR, String.Format("[Dialogic] Failed Executing RecordVoiceAction, Session: {0}, Result: {1}", this.m_CallSession, result.ToString()));
                this.m_Owner.OnRecordVoiceEnded(this, String.Format("Sync Record Failed: {0}", result.ToString()));
                return;
            }
            // The owner gets OnRecordVoiceEnded on both paths; only the message text differs.
            this.m_Owner.OnRecordVoiceEnded(this, "Sync Record Completed");
        }

        public void ExecuteAction(DisconnectAction action)
        {
            brilaVik.Logger.TextLogger.Append(brilaVik.Logger.TextLogger.Level.INFO, String.Format("[Dialogic] Executing DisconnectAction, Session {0}", this.m_CallSession));

            // The session is marked disconnected before Terminate runs, so the status changes even
            // if Disconnect fails.
            action.AttachedCallSession.CallStatus = ECallStatus.CALL_DISCONNETED;
            this.Terminate();
        }

        public void StopPlayedAudio()
        {
            brilaVik.Logger.TextLogger.Append(brilaVik.Logger.TextLogger.Level.INFO, String.Format("[Dialogic] Stop Played Audio, Session: {0}", this.m_CallSession));
            // Playback is stopped on the SDK only; no owner callback is made here.
            this.CallObj.StopSending();
        }

        public void StopRecording()
        {
            brilaVik.Logger.TextLogger.Append(brilaVik.Logger.TextLogger.Level.INFO, String.Format("[Dialogic] Stop Recording, Session: {0}", this.m_CallSession));
            // The SDK is asked to stop; this method makes no owner callback and does not check a
            // result.
            this.CallObj.StopRecording();
        }

        void ICallerHandler.StartRecordingChannel(int recordingChannel, string recordingFilePath)
        {
        }

        public void Dispose()
        {
            brilaVik.Logger.TextLogger.Append(brilaVik.Logger.TextLogger.Level.INFO, String.Format("!![DEBUG] Dispose of CallHandler was called"));
        }

        void IDisposable.Dispose()
        {
        }

        void ICallerActionsExecuter.ExecuteAction(PrepareRecognitionAction prepareRecognitionAction)
        {
        }

        void ICallerActionsExecuter.ExecuteAction(RecognizeSpeechAction recognizeSpeechAction)
        {
        }
    }
}
