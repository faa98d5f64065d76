/*
 * Pools a fixed set of call hosts built by a subclass and hands call sessions to them. A new
 * session goes straight to an idle host if one is queued; otherwise it waits in a request queue
 * until a host raises FreeForWork and pulls it. The shared state is two queues, pending sessions
 * and idle hosts, each guarded by its own lock object. Init must run before any other member,
 * since it builds the host array, wires each host's events and starts a watchdog that
 * force-terminates sessions past their TimeToLive. Host events are re-raised through the manager's
 * own events, and actions are routed to a live session through its host id.
 */
#region

using System;
using System.Collections.Generic;
using System.Threading;
using CommonCaller;
using CommonCaller.CallerObjects;
using brilaVik.Logger;

#endregion

namespace AbstractCaller
{
    public abstract class CallManager
    {
        public event EventHandler<CallerActionExecutingEventArgs> ActionExecuting;
        public event EventHandler<CallerActionResultEventArgs> ActionCompleted;
        public event EventHandler<CallerActionResultEventArgs> ActionTimedout;
        public event EventHandler<CallerCallDroppedEventArgs> CallDropped;
        public static TimeSpan MaxCallRequestAge = new TimeSpan(0,2,0);

        private CallHost[] m_CallHosts;

        private Queue<CallSession> m_QueueCallRequests = new Queue<CallSession>();
        private object m_LockQueueCallRequests = new object();

        private Queue<CallHost> m_QueueCallHostsAvailable = new Queue<CallHost>();
        private object m_LockQueueCallHostsAvailable = new object();

        private int m_NumberOfCallHosts;
        private bool m_dualChannelRecording;
        private Timer m_TimerWatchDog;

        /// <summary>
        /// Number of hosts currently sitting in the idle queue.
        /// </summary>
        public int AvailableCallHosts
        {
            get
            {
                lock (m_LockQueueCallHostsAvailable)
                {
                    return m_QueueCallHostsAvailable.Count;
                }
              
            }
        }

        /// <summary>
        /// Busy hosts plus queued sessions. The two counts are read under separate locks one after
        /// the other, so the sum is a snapshot.
        /// </summary>
        public int NumberOfRequests
        {
            get
            {
                int activeCallsInEngines = NumberOfCallHosts - AvailableCallHosts;

                int numberOfPendingRequests = 0;
                lock (m_LockQueueCallRequests)
                {
                    numberOfPendingRequests = m_QueueCallRequests.Count;
                }

                int numberOfRequests = activeCallsInEngines + numberOfPendingRequests;

                return numberOfRequests;
            }
        }

        public int NumberOfCallHosts
        {
            get
            {
                return m_NumberOfCallHosts;
            }
        }

        /// <summary>
        /// The hostId passed in is the channel-based id (index times 1 or 2), not the array index.
        /// </summary>
        protected abstract CallHost CreateCallHost(int hostId, bool dualRecording, object systemInstance, CallManager owner);
        protected abstract object CreateSystemInstance();

        #region Ctor

        public CallManager()
        {
        }

        /// <summary>
        /// Each host uses two channels when dual recording is on. With numberOfCallHosts 10 and
        /// dual recording there are 10/2 = 5 hosts with ids 0, 2, 4, 6, 8; without it there are 10
        /// hosts with ids 0..9. Integer division drops a leftover channel, so 7 with dual recording
        /// gives 3 hosts.
        /// </summary>
        public void Init(int numberOfCallHosts, bool dualChannelRecording)
        {
            m_dualChannelRecording = dualChannelRecording;
            int callHostIncrementor = dualChannelRecording ? 2 : 1;
            m_NumberOfCallHosts = numberOfCallHosts / callHostIncrementor;
            m_CallHosts = new CallHost[m_NumberOfCallHosts];

            // One system instance is created once and passed to every host.
            var systemInstance = CreateSystemInstance();

            for (int hostId = 0; hostId < m_CallHosts.Length; hostId++)
            {
                 var host = CreateCallHost(hostId*callHostIncrementor, dualChannelRecording, systemInstance, this);
                m_CallHosts[hostId] = host;

                host.FreeForWork += host_FreeForWork;
                host.CallAborted += host_CallAborted; ;
                host.CallDropped += host_CallDropped;
                host.CallActionResultRecieved += host_CallActionResultRecieved;
                host.CallActionTimedout += host_CallActionTimedout;

                m_QueueCallHostsAvailable.Enqueue(host);
            }

            // The watchdog first fires after 1000 ms and then every 2000 ms, on a thread-pool
            // thread.
            m_TimerWatchDog = new Timer(TimerWatchDog, null, 1000, 2000);
        }

        #endregion

        /// <summary>
        /// Queued sessions are pulled first, so they never reach a host. Sessions already on a host
        /// are then force-terminated, and the returned list holds both groups in that order.
        /// </summary>
        public List<CallSession> TerminateCallSessionsByCriteria(Func<CallSession, bool> funcPredicateShouldRemove)
        {
            List<CallSession> removedCallSessions1 = new List<CallSession>();
            removedCallSessions1.AddRange(RemoveCallSessionsInQueueByCriteria(funcPredicateShouldRemove));
            removedCallSessions1.AddRange(RemoveCallSessionsInProgressByCriteria(funcPredicateShouldRemove));
            
            return removedCallSessions1;
        }

        /// <summary>
        /// Builds a fresh event args object around the same result before re-raising; nothing
        /// happens when there are no subscribers.
        /// </summary>
        private void host_CallActionTimedout(object sender, CallerActionResultEventArgs e)
        {
            if (ActionTimedout != null)
            {
                ActionTimedout(sender, new CallerActionResultEventArgs(e.CallerActionResultAttached));
            }
        }

        /// <summary>
        /// Forwards a dropped call to subscribers, wrapping the host's session in the manager's own
        /// event args type.
        /// </summary>
        void host_CallDropped(object sender, CallEventArgs e)
        {
            if (CallDropped != null)
            {
                CallDropped(sender, new CallerCallDroppedEventArgs(e.CallSessionAttached));
            }
        }

        void host_CallActionResultRecieved(object sender, CallerActionResultEventArgs e)
        {
            if (ActionCompleted!= null)
            {
                ActionCompleted(sender, e);
            }
        }

        /// <summary>
        /// An aborted call is only logged; no manager event is raised for it.
        /// </summary>
        void host_CallAborted(object sender, CallEventArgs e)
        {
            TextLogger.Append(
                TextLogger.Level.Low,
                string.Format("Manager recieved an aborted call notification for {0}", e.CallSessionAttached));
        }

        private void TimerWatchDog(object obj)
        {
            ForceFreeHostsWithOldRequests();
        }

        /// <summary>
        /// Age is measured from SessionStartTime against UtcNow. For example, a session with
        /// TimeToLive 1:00 started 90 seconds ago has age 1:30 &gt; 1:00, so its host is
        /// force-terminated. Free hosts and hosts without a session are skipped.
        /// </summary>
        private void ForceFreeHostsWithOldRequests()
        {
            foreach (var host in m_CallHosts)
            {
                if (host.IsFree) continue;
                if (host.CallSessionAssigned == null)
                {
                    continue;
                }

                var dte = DateTime.UtcNow;

                var age = dte - host.CallSessionAssigned.SessionStartTime;
                if (age > host.CallSessionAssigned.TimeToLive)
                {
                    TextLogger.Append(
                     TextLogger.Level.Low,
                     string.Format("Watchdog terminating expired call {0}. call age is: {1}",
                     host.CallSessionAssigned,
                     age));

                    host.ForceTerminateCall();
                }
            }
        }

        /// <summary>
        /// Runs when a host reports it is idle. It either gives the host the oldest pending session
        /// or returns the host to the idle pool.
        /// </summary>
        private void host_FreeForWork(object sender, CallEventArgs e)
        {
            CallHost host = sender as CallHost;

            if (host == null)
            {
                TextLogger.Append(
                TextLogger.Level.Debug,
                string.Format("[CallManager:host_FreeForWork] - function was called not by a CallHost"));

                return;
            }

            TextLogger.Append(
                TextLogger.Level.Low,
                string.Format("Host {0} is now free", host.ID));

            //See if there's any pending CallerRequests
            CallSession cr;
            // Checking for a request and returning the host to the pool happen under the same lock
            // that EnqueueCallRequest holds while looking for an idle host. Without this, a
            // request could be queued at the same moment this host finds the queue empty and goes
            // idle, leaving the request stranded.
            lock (m_LockQueueCallRequests)
            {
                cr = GetNextCallSessionRequest();
                if (cr == null)
                {
                    QueueAvailableHost(host);
                }
            }
            if (cr == null)
            {
                TextLogger.Append(
                    TextLogger.Level.Low,
                    string.Format("Host Id {0} no pending jobs, returning to pool", host.ID));
                return;
            }

            TextLogger.Append(
                TextLogger.Level.Low,
                string.Format("Host Id {0} handling next job. RequestId: {1}", host.ID, cr.RequestId));
            // HandleCall is called outside the lock, so a slow start does not block other enqueue
            // or free operations.
            host.HandleCall(cr);
        }

        /// <summary>
        /// The array index is HostId divided by the channel step; with dual recording, HostId 6
        /// maps to index 3. It returns InvalidSession if the host is idle or the call is not
        /// InTask, and SessionMismatch if the host serves a different session. Otherwise the action
        /// is added to the host's assigned session and Pending is returned.
        /// </summary>
        public ERequestResult EnqueueAction(CallSession session, CallerAction action)
        {
            var incrementor = m_dualChannelRecording ? 2 : 1;
            var hostId = session.HostId;

            var callHost = m_CallHosts[hostId / incrementor];

            if (callHost.IsFree) return ERequestResult.InvalidSession;

            //The host is busy with another session
            if ((callHost.CallSessionAssigned.SessionId != session.SessionId))
            {
                return ERequestResult.SessionMismatch;
            }

            //Check the call is still in task
            if (callHost.CallSessionAssigned.CallStatus != ECallStatus.InTask)
            {
                return ERequestResult.InvalidSession;
            }

            TextLogger.Append(
               TextLogger.Level.Low,
               string.Format("Enqueuing Action {0} to Session {1}", action, session));


            //now enqueue the action
           callHost.CallSessionAssigned.EnqeueuAction(action);

            return ERequestResult.Pending;
        }

        /// <summary>
        /// This mirrors host_FreeForWork: the idle-host lookup and the fallback queueing share the
        /// request lock, so a request and an idle host cannot both end up waiting.
        /// </summary>
        public void EnqueueCallRequest(CallSession cr)
        {
            CallHost availableHost;
            lock (m_LockQueueCallRequests)
            {
                availableHost = GetNextAvailableHost();
                if (availableHost == null)
                {
                    QueueCallRequest(cr);
                }
            }
            if (availableHost != null)
            {
                TextLogger.Append(
                 TextLogger.Level.Low,
                 string.Format("Host {0} accepting new job, RequestId {1}", availableHost.ID, cr.RequestId));
                availableHost.HandleCall(cr);
            }
            else
            {
                TextLogger.Append(
                    TextLogger.Level.Low,
                    string.Format("No free host to handle new job RequestId {0}", cr.RequestId));
            }
        }

        /// <summary>
        /// Called while the request lock is already held; Monitor locks are re-entrant on the same
        /// thread, so the nested lock does not block.
        /// </summary>
        private void QueueCallRequest(CallSession cr)
        {
            lock (m_LockQueueCallRequests)
            {
                m_QueueCallRequests.Enqueue(cr);
            }
        }

        /// <summary>
        /// Returns null on an empty queue rather than throwing, which callers use as the "no
        /// pending work" signal.
        /// </summary>
        private CallSession GetNextCallSessionRequest()
        {
            lock (m_LockQueueCallRequests)
            {
                if (m_QueueCallRequests.Count > 0)
                {
                    return m_QueueCallRequests.Dequeue();
                }
                return null;
            }
        }

        /// <summary>
        /// Reads each host's session once and checks the host is busy and has a session before
        /// applying the predicate. Matching hosts are force-terminated and their sessions
        /// collected.
        /// </summary>
        private List<CallSession> RemoveCallSessionsInProgressByCriteria(Func<CallSession, bool> funcPredicateShouldRemove)
        {
            List<CallSession> removedCallSessions = new List<CallSession>();

            foreach (var callHost in m_CallHosts)
            {
                var session = callHost.CallSessionAssigned;
                if (!callHost.IsFree && (session != null) && funcPredicateShouldRemove(session))
                {
                    callHost.ForceTerminateCall();
                    removedCallSessions.Add(session);
                }
            }

            return removedCallSessions;
        }

        /// <summary>
        /// Drains the whole queue and rebuilds it from the kept sessions, so their original order
        /// is preserved.
        /// </summary>
        private List<CallSession> RemoveCallSessionsInQueueByCriteria(Func<CallSession, bool> funcPredicateShouldRemove)
        {
            List<CallSession> removedCallSessions = new List<CallSession>();

            lock (m_LockQueueCallRequests)
            {
                Queue<CallSession> newQueue = new Queue<CallSession>();
                while (m_QueueCallRequests.Count > 0)
                {
                    var session = m_QueueCallRequests.Dequeue();
                    if (funcPredicateShouldRemove(session))
                    {
                        removedCallSessions.Add(session);
                    }
                    else
                    {
                        newQueue.Enqueue(session);
                    }
                }

                //Set new queue
                m_QueueCallRequests = newQueue;
            }

            return removedCallSessions; ;
        }

        /// <summary>
        /// IsInFreePool is checked and set under a lock on the host, so a host already in the pool
        /// is not enqueued twice.
        /// </summary>
        private void QueueAvailableHost(CallHost host)
        {
            lock (m_LockQueueCallHostsAvailable)
            {
                lock (host)
                {
                    if (!host.IsInFreePool)
                    {
                        m_QueueCallHostsAvailable.Enqueue(host);
                        host.IsInFreePool = true;
                    }
                }
            }
        }

        /// <summary>
        /// Clears IsInFreePool on dequeue so the host can be pooled again later; returns null when
        /// no host is idle.
        /// </summary>
        private CallHost GetNextAvailableHost()
        {
            lock (m_LockQueueCallHostsAvailable)
            {
                if (m_QueueCallHostsAvailable.Count > 0)
                {
                    var host = m_QueueCallHostsAvailable.Dequeue();
                    host.IsInFreePool = false;
                    return host;
                }
                return null;
            }
        }

        /// <summary>
        /// Public so that hosts can raise ActionExecuting through the manager, with the host as
        /// sender.
        /// </summary>
        public void OnActionExecuting(CallHost callHost, CallerActionExecutingEventArgs callerActionExecutingEventArgs)
        {
            if (ActionExecuting != null)
            {
                ActionExecuting(callHost, callerActionExecutingEventArgs);
            }
        }
    }
}
