/*
 * Contract for a handler owned by a CallHost: initialized with an object, records a channel to a
 * file path, executes actions, terminates and disposes.
 */
#region

using System;
using CommonCaller;

#endregion

namespace AbstractCaller
{
    public interface ICallerHandler : ICallerActionsExecuter, IDisposable
    {
        void SetOwner(CallHost owner);

        int InitHandler(object Inst);

        void StartRecordingChannel(int recordingChannel, string recordingFilePath);

        void Terminate();
    }
}
