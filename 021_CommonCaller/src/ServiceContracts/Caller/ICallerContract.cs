namespace CommonCaller.ServiceContracts.Caller
{
    using System;
    using System.ServiceModel;
    using CommonCaller.CallerObjects;
    using CommonCaller.ServiceContracts.Engine;
    using System.Collections.Generic;

    /// <summary>
    /// Duplex contract: the client must supply an IEngineCallerContract endpoint for callbacks.
    /// </summary>
    [ServiceContract(
            Namespace = "http://renvelin.ModuleComm.Commons.Contracts/2009/2/1",
            Name = "ICallerContract",
            CallbackContract = typeof(IEngineCallerContract)
    )]
    public interface ICallerContract
    {
        /// <summary>
        /// Creates a new caller session and dials the number given in the Dial action.
        /// </summary>
        [OperationContract]
        string MakeCall(DialAction dialAction);

        /// <summary>
        /// Adds an action to the given session.
        /// </summary>
        [OperationContract]
        Guid AddCallerAction(CallerAction callerAction);

        /// <summary>
        /// Adds a list of action to the given session.
        /// </summary>
        [OperationContract]
        Guid AddCallerActions(List<CallerAction> callerActions);

        /// <summary>
        /// Ends all calls belonging to one workflow; returns a string to the caller.
        /// </summary>
        [OperationContract]
        string TerminateCallsByWorkflowId(int workflowId);

        [OperationContract]
        string TerminateCallsByWorkflowIds(List<int> workflowIdList);
    }
}
