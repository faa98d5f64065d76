/*
 * WCF callback contract through which the caller service reports action execution, completion,
 * timeouts and dropped sessions to the engine; ICallerContract names it as its callback.
 */
namespace CommonCaller.ServiceContracts.Engine
{
    using System.ServiceModel;
    using CommonCaller.CallerObjects;

    [ServiceContract(
        Namespace = "http://renvelin.ModuleComm.Commons.Contracts/2009/2/1",
        Name = "IEngineCallerContract"
    )]
    public interface IEngineCallerContract
    {
        /// <summary>
        /// One-way, so the caller neither waits for the engine to process it nor receives a reply.
        /// </summary>
        [OperationContract(IsOneWay = true)]
        void CallerActionCompleted(CallerActionResult callerActionResult);

        [OperationContract(IsOneWay = true)]
        void CallerActionExecuting(CallerAction callerActionExecuting);


        [OperationContract(IsOneWay = true)]
        void CallerActionTimedout(CallerActionResult callerActionResult);

        [OperationContract(IsOneWay=true)]
        void CallerSessionDropped(CallSession session);
    }
}
