using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Security;
using System.Collections;
using System.Reflection;
 
#pragma warning disable 108, 162
namespace DIVASDKLib
{
    #region Event delegate proxies
    internal sealed partial class _IDivaCallEvents_EventProvider : _IDivaCallEvents_Event, System.IDisposable
    {
        /// <summary>
        /// Set once by the constructor and never released in this class. Every call to Init asks it
        /// for the connection point again.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One list holds the sink helpers for every event kind on this provider. Each add call
        /// creates one helper, and that helper carries only the delegate field its add method set.
        /// The list's count therefore spans all events, and the connection point is released only
        /// when the last subscription of any kind is removed. This field and m_ConnectionPoint are
        /// either both null or both set, because Init sets both and the last removal clears both.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means no subscription of any kind is active. Each add method tests this field, not
        /// the list, to decide whether Init must run.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Runs under the caller's lock, and only while m_ConnectionPoint is null. It looks up the
        /// connection point again and replaces the helper list with an empty one, so an add after
        /// the last removal starts from a fresh state. If FindConnectionPoint throws, neither field
        /// is assigned, and the exception leaves the calling add method with the lock released by
        /// its finally block.
        /// </summary>
        void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tempConnectionPoint = null;
            // Guid(byte[]) needs exactly 16 bytes, laid out in the field order that constructor
            // defines. The value has to equal the identifier of the outgoing event interface the
            // COM object exposes. Any other value makes FindConnectionPoint throw, and no
            // subscription can be made.
            System.Guid tmpGUID = new System.Guid(new byte[] {228, 181, 113, 254, 234, 228, 176, 65, 144, 112, 234, 89, 99, 255, 37, 153});
            // the connection point container will hold on to our connection point
            // Find a connection point.
            m_ConnectionPointContainer.FindConnectionPoint(ref tmpGUID, out tempConnectionPoint);
            m_ConnectionPoint = (System.Runtime.InteropServices.ComTypes.IConnectionPoint)tempConnectionPoint;
            // create the list to hold the event sinks
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
 
		// subscribe managed event subscribers to this connection point. The _IDivaCallEvents_OnIncomingCallEventHandler delegate
		// will be called whenever the OnIncomingCall event is fired. 
		// This code currently only handles sinking a connection point that's using the Automation marshaler. To handle custom
		// interface event interfaces, you will need to custom sink the event. (e.g. non-Dispatch based interfaces passed as [in]
		// to the Advise call.
		public void add_OnIncomingCall(_IDivaCallEvents_OnIncomingCallEventHandler NewSink)
		{
			// Every add and remove method locks this same instance, so the lazy Init, the helper
			// list and the cookie bookkeeping cannot interleave between threads. Monitor is
			// reentrant, and Init runs inside the lock. Exit sits in finally so that an exception
			// from Init or Advise still releases the lock.
			System.Threading.Monitor.Enter(this);
            try
            {
                // test if the connection point was set up, if not, try to create it
			    if (m_ConnectionPoint == null)
			    {
				    // Only the first subscriber, or the first one after the last subscriber was
				    // removed, pays for the connection point lookup.
				    Init();
			    }
			
			    //if the event interface has more than one method, we will need a sink for each method.
			    //For each new event subscriber we need to create a helper instance that implements
			    //the needed interface, pass it to the connection point advise method, and remember
			    //its IConnectionPoint.Advise assigned connection point cookie. When we remove an
			    //event subscriber, we need to find the right managed helper instance, and be
			    //able to revoke it from further sending events.
			
			    // create a new sink
			    _IDivaCallEvents_SinkHelper NewSinkHelper = new _IDivaCallEvents_SinkHelper();
			    int tmpCookie = 0;
			
			    // advise it via the connection point
			    // and get the cookie
			    m_ConnectionPoint.Advise(NewSinkHelper, out tmpCookie);
			    // The cookie is the only handle Unadvise accepts. It is kept on the helper so that
			    // the matching remove revokes exactly this registration and no other.
			    NewSinkHelper.m_dwCookie = tmpCookie;
			
			    // and save it off for later use... the value returned from Advise will identify
			    // this connection in the Unadvise method.
			    NewSinkHelper.m_OnIncomingCallDelegate = NewSink;
                // The helper is added only after Advise has returned. If Advise throws, nothing is
                // added, so the list never holds a helper without a live registration. Adding the
                // same delegate twice creates two helpers and two registrations, and the delegate
                // is then called once per registration.
                m_aEventSinkHelpers.Add(NewSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
			
			
		}
		
		// remove a managed event subscriber delegate object for this connection point. We go through the sink collection
		// and find the delegate that matches the passed in delegate. Once that's done, we get the proper helper object,
		// call the Unadvise method by passing it the cookie we got during the call to Advise.
		public void remove_OnIncomingCall(_IDivaCallEvents_OnIncomingCallEventHandler NewSink)
		{
			// The lock is taken before the null check, so a concurrent add cannot recreate the
			// list between the check and the search.
			System.Threading.Monitor.Enter(this);
            try
            {
                // make sure we have valid objects to work with
			    if (m_aEventSinkHelpers != null)
			    {
                    // Count is read once, before the loop. It is the total across every event
                    // kind, not just OnIncomingCall, which is why the same number also decides
                    // below whether the connection point can be released.
                    int i = m_aEventSinkHelpers.Count;
				    // make sure there are sinks to remove
				    if (0 < i)
				    {
				        // find the sink to remove
				        for (int j = 0; j < i; j++)
				        {
					        // The cast holds because only _IDivaCallEvents_SinkHelper instances
					        // are ever added to the list. A helper created by another event's add
					        // method leaves this delegate field null and is skipped. Only the
					        // first match is taken, so a delegate added twice needs two removals.
					        // A delegate that was never added, or null, matches nothing and the
					        // call changes nothing.
					        _IDivaCallEvents_SinkHelper tmpSink = (_IDivaCallEvents_SinkHelper) m_aEventSinkHelpers[j];
					
					        // look for the passed in delegate as a match
					        // we use Equals so we can match delegate chains
					        if (tmpSink.m_OnIncomingCallDelegate != null
						        && tmpSink.m_OnIncomingCallDelegate.Equals(NewSink))
					        {
						        // once found, remove it from the
						        // list, and unadvise the connection point
						        // using the saved cookie.
						        m_aEventSinkHelpers.RemoveAt(j);
						
						        // unadvise it using the cookie
						        m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
						
						        // if the collection is now empty
						        // do some self clean up... release the connection point
						        // and destroy our collection
						        if (1 < i)
						        {
						            // note that we don't release our hold on the connection point
						        }
						        else
						        {
						            // i was read before RemoveAt, so i equal to 1 means this was
						            // the last subscription of any event kind on this provider.
						            // Only then is the wrapper of the connection point released.
						            // While other helpers are still advised it has to stay alive
						            // for their own later Unadvise calls.
						            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
						            // Nulling both fields is what makes the next add run Init
						            // again. If m_ConnectionPoint were left set, a later add or
						            // remove would call into a wrapper that has already been
						            // released.
						            m_ConnectionPoint = null;
						            // With the list null, a remove call made before the next add
						            // finds nothing to do and returns.
						            m_aEventSinkHelpers = null;
                                }
						        // Leaving the loop right after RemoveAt is required. The entries
						        // after j have shifted down one place and the loop bound i still
						        // holds the old count, so carrying on would skip an entry and then
						        // index past the end of the list.
						        break;
					        }
				        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
		}

		
		// subscribe managed event subscribers to this connection point. The _IDivaCallEvents_OnDisconnectedEventHandler delegate
		// will be called whenever the OnDisconnected event is fired. 
		// This code currently only handles sinking a connection point that's using the Automation marshaler. To handle custom
		// interface event interfaces, you will need to custom sink the event. (e.g. non-Dispatch based interfaces passed as [in]
		// to the Advise call.
		public void add_OnDisconnected(_IDivaCallEvents_OnDisconnectedEventHandler NewSink)
		{
			// Same steps as add_OnIncomingCall. The new helper carries only
			// m_OnDisconnectedDelegate, and it counts toward the shared list that keeps the
			// connection point alive.
			System.Threading.Monitor.Enter(this);
            try
            {
                // test if the connection point was set up, if not, try to create it
			    if (m_ConnectionPoint == null)
			    {
				    Init();
			    }
			
			    //if the event interface has more than one method, we will need a sink for each method.
			    //For each new event subscriber we need to create a helper instance that implements
			    //the needed interface, pass it to the connection point advise method, and remember
			    //its IConnectionPoint.Advise assigned connection point cookie. When we remove an
			    //event subscriber, we need to find the right managed helper instance, and be
			    //able to revoke it from further sending events.
			
			    // create a new sink
			    _IDivaCallEvents_SinkHelper NewSinkHelper = new _IDivaCallEvents_SinkHelper();
			    int tmpCookie = 0;
			
			    // advise it via the connection point
			    // and get the cookie
			    m_ConnectionPoint.Advise(NewSinkHelper, out tmpCookie);
			    NewSinkHelper.m_dwCookie = tmpCookie;
			
			    // and save it off for later use... the value returned from Advise will identify
			    // this connection in the Unadvise method.
			    NewSinkHelper.m_OnDisconnectedDelegate = NewSink;
                m_aEventSinkHelpers.Add(NewSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
			
			
		}
		
		// remove a managed event subscriber delegate object for this connection point. We go through the sink collection
		// and find the delegate that matches the passed in delegate. Once that's done, we get the proper helper object,
		// call the Unadvise method by passing it the cookie we got during the call to Advise.
		public void remove_OnDisconnected(_IDivaCallEvents_OnDisconnectedEventHandler NewSink)
		{
			System.Threading.Monitor.Enter(this);
            try
            {
                // make sure we have valid objects to work with
			    if (m_aEventSinkHelpers != null)
			    {
                    int i = m_aEventSinkHelpers.Count;    
                    // make sure there are sinks to remove
				    if (0 < i)
				    {
				        // find the sink to remove
				        for (int j = 0; j < i; j++)
				        {
					        _IDivaCallEvents_SinkHelper tmpSink = (_IDivaCallEvents_SinkHelper) m_aEventSinkHelpers[j];
					
					        // look for the passed in delegate as a match
					        // we use Equals so we can match delegate chains
					        if (tmpSink.m_OnDisconnectedDelegate != null
						        && tmpSink.m_OnDisconnectedDelegate.Equals(NewSink))
					        {
						        // once found, remove it from the
						        // list, and unadvise the connection point
						        // using the saved cookie.
						        m_aEventSinkHelpers.RemoveAt(j);
						
						        // unadvise it using the cookie
						        m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
						
						        // if the collection is now empty
						        // do some self clean up... release the connection point
						        // and destroy our collection
						        if (1 < i)
						        {
						            // note that we don't release our hold on the connection point
						        }
						        else
						        {
						            // Reached only when the list held a single helper before
						            // removal, which is the last subscription across all event
						            // kinds, not just OnDisconnected.
						            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
						            m_ConnectionPoint = null;
						            m_aEventSinkHelpers = null;
                                }
						        // Stop here: RemoveAt has shifted the later entries, and i no
						        // longer equals Count.
						        break;
					        }
				        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
		}

		
		// subscribe managed event subscribers to this connection point. The _IDivaCallEvents_OnConnectedEventHandler delegate
		// will be called whenever the OnConnected event is fired. 
		// This code currently only handles sinking a connection point that's using the Automation marshaler. To handle custom
		// interface event interfaces, you will need to custom sink the event. (e.g. non-Dispatch based interfaces passed as [in]
		// to the Advise call.
		public void add_OnConnected(_IDivaCallEvents_OnConnectedEventHandler NewSink)
		{
			// Same steps as add_OnIncomingCall. The helper stores only m_OnConnectedDelegate and
			// its cookie.
			System.Threading.Monitor.Enter(this);
            try
            {
                // test if the connection point was set up, if not, try to create it
			    if (m_ConnectionPoint == null)
			    {
				    Init();
			    }
			
			    //if the event interface has more than one method, we will need a sink for each method.
			    //For each new event subscriber we need to create a helper instance that implements
			    //the needed interface, pass it to the connection point advise method, and remember
			    //its IConnectionPoint.Advise assigned connection point cookie. When we remove an
			    //event subscriber, we need to find the right managed helper instance, and be
			    //able to revoke it from further sending events.
			
			    // create a new sink
			    _IDivaCallEvents_SinkHelper NewSinkHelper = new _IDivaCallEvents_SinkHelper();
			    int tmpCookie = 0;
			
			    // advise it via the connection point
			    // and get the cookie
			    m_ConnectionPoint.Advise(NewSinkHelper, out tmpCookie);
			    NewSinkHelper.m_dwCookie = tmpCookie;
			
			    // and save it off for later use... the value returned from Advise will identify
			    // this connection in the Unadvise method.
			    NewSinkHelper.m_OnConnectedDelegate = NewSink;
                m_aEventSinkHelpers.Add(NewSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
			
			
		}
		
		// remove a managed event subscriber delegate object for this connection point. We go through the sink collection
		// and find the delegate that matches the passed in delegate. Once that's done, we get the proper helper object,
		// call the Unadvise method by passing it the cookie we got during the call to Advise.
		public void remove_OnConnected(_IDivaCallEvents_OnConnectedEventHandler NewSink)
		{
			System.Threading.Monitor.Enter(this);
            try
            {
                // make sure we have valid objects to work with
			    if (m_aEventSinkHelpers != null)
			    {
                    int i = m_aEventSinkHelpers.Count;
				    // make sure there are sinks to remove
				    if (0 < i)
				    {
				        // find the sink to remove
				        for (int j = 0; j < i; j++)
				        {
					        _IDivaCallEvents_SinkHelper tmpSink = (_IDivaCallEvents_SinkHelper) m_aEventSinkHelpers[j];
					
					        // look for the passed in delegate as a match
					        // we use Equals so we can match delegate chains
					        if (tmpSink.m_OnConnectedDelegate != null
						        && tmpSink.m_OnConnectedDelegate.Equals(NewSink))
					        {
						        // once found, remove it from the
						        // list, and unadvise the connection point
						        // using the saved cookie.
						        m_aEventSinkHelpers.RemoveAt(j);
						
						        // unadvise it using the cookie
						        m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
						
						        // if the collection is now empty
						        // do some self clean up... release the connection point
						        // and destroy our collection
						        if (1 < i)
						        {
						            // note that we don't release our hold on the connection point
						        }
						        else
						        {
						            // Released only once no helper for any event remains. Removing
						            // the last OnConnected subscriber while others are still
						            // registered keeps the connection point alive.
						            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
						            m_ConnectionPoint = null;
						            m_aEventSinkHelpers = null;
                                }
						        // Breaking is required because the list has shrunk beneath the
						        // fixed bound i.
						        break;
					        }
				        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
		}

		
		// subscribe managed event subscribers to this connection point. The _IDivaCallEvents_OnVoiceStreamedEventHandler delegate
		// will be called whenever the OnVoiceStreamed event is fired. 
		// This code currently only handles sinking a connection point that's using the Automation marshaler. To handle custom
		// interface event interfaces, you will need to custom sink the event. (e.g. non-Dispatch based interfaces passed as [in]
		// to the Advise call.
		public void add_OnVoiceStreamed(_IDivaCallEvents_OnVoiceStreamedEventHandler NewSink)
		{
			// Same steps as add_OnIncomingCall. The helper stores only m_OnVoiceStreamedDelegate,
			// and each call adds a separate registration, even for a delegate that is already
			// subscribed.
			System.Threading.Monitor.Enter(this);
            try
            {
                // test if the connection point was set up, if not, try to create it
			    if (m_ConnectionPoint == null)
			    {
				    Init();
			    }
			
			    //if the event interface has more than one method, we will need a sink for each method.
			    //For each new event subscriber we need to create a helper instance that implements
			    //the needed interface, pass it to the connection point advise method, and remember
			    //its IConnectionPoint.Advise assigned connection point cookie. When we remove an
			    //event subscriber, we need to find the right managed helper instance, and be
			    //able to revoke it from further sending events.
			
			    // create a new sink
			    _IDivaCallEvents_SinkHelper NewSinkHelper = new _IDivaCallEvents_SinkHelper();
			    int tmpCookie = 0;
			
			    // advise it via the connection point
			    // and get the cookie
			    m_ConnectionPoint.Advise(NewSinkHelper, out tmpCookie);
			    NewSinkHelper.m_dwCookie = tmpCookie;
			
			    // and save it off for later use... the value returned from Advise will identify
			    // this connection in the Unadvise method.
			    NewSinkHelper.m_OnVoiceStreamedDelegate = NewSink;
                m_aEventSinkHelpers.Add(NewSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
			
			
		}
		
		// remove a managed event subscriber delegate object for this connection point. We go through the sink collection
		// and find the delegate that matches the passed in delegate. Once that's done, we get the proper helper object,
		// call the Unadvise method by passing it the cookie we got during the call to Advise.
		public void remove_OnVoiceStreamed(_IDivaCallEvents_OnVoiceStreamedEventHandler NewSink)
		{
			System.Threading.Monitor.Enter(this);
            try
            {
                // make sure we have valid objects to work with
			    if (m_aEventSinkHelpers != null)
			    {
                    int i = m_aEventSinkHelpers.Count;
				    // make sure there are sinks to remove
				    if (0 < i)
				    {
				        // find the sink to remove
				        for (int j = 0; j < i; j++)
				        {
					        _IDivaCallEvents_SinkHelper tmpSink = (_IDivaCallEvents_SinkHelper) m_aEventSinkHelpers[j];
					
					        // look for the passed in delegate as a match
					        // we use Equals so we can match delegate chains
					        if (tmpSink.m_OnVoiceStreamedDelegate != null
						        && tmpSink.m_OnVoiceStreamedDelegate.Equals(NewSink))
					        {
						        // once found, remove it from the
						        // list, and unadvise the connection point
						        // using the saved cookie.
						        m_aEventSinkHelpers.RemoveAt(j);
						
						        // unadvise it using the cookie
						        m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
						
						        // if the collection is now empty
						        // do some self clean up... release the connection point
						        // and destroy our collection
						        if (1 < i)
						        {
						            // note that we don't release our hold on the connection point
						        }
						        else
						        {
						            // i counts helpers of every event kind, so this runs only when
						            // this removal has emptied the whole list.
						            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
						            m_ConnectionPoint = null;
						            m_aEventSinkHelpers = null;
                                }
						        // Required: later entries have moved down one index, and i is
						        // stale.
						        break;
					        }
				        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
		}

		
		// subscribe managed event subscribers to this connection point. The _IDivaCallEvents_OnRecordEndedEventHandler delegate
		// will be called whenever the OnRecordEnded event is fired. 
		// This code currently only handles sinking a connection point that's using the Automation marshaler. To handle custom
		// interface event interfaces, you will need to custom sink the event. (e.g. non-Dispatch based interfaces passed as [in]
		// to the Advise call.
		public void add_OnRecordEnded(_IDivaCallEvents_OnRecordEndedEventHandler NewSink)
		{
			// Same steps as add_OnIncomingCall, storing m_OnRecordEndedDelegate on a new helper
			// with its own cookie.
			System.Threading.Monitor.Enter(this);
            try
            {
                // test if the connection point was set up, if not, try to create it
			    if (m_ConnectionPoint == null)
			    {
				    Init();
			    }
			
			    //if the event interface has more than one method, we will need a sink for each method.
			    //For each new event subscriber we need to create a helper instance that implements
			    //the needed interface, pass it to the connection point advise method, and remember
			    //its IConnectionPoint.Advise assigned connection point cookie. When we remove an
			    //event subscriber, we need to find the right managed helper instance, and be
			    //able to revoke it from further sending events.
			
			    // create a new sink
			    _IDivaCallEvents_SinkHelper NewSinkHelper = new _IDivaCallEvents_SinkHelper();
			    int tmpCookie = 0;
			
			    // advise it via the connection point
			    // and get the cookie
			    m_ConnectionPoint.Advise(NewSinkHelper, out tmpCookie);
			    NewSinkHelper.m_dwCookie = tmpCookie;
			
			    // and save it off for later use... the value returned from Advise will identify
			    // this connection in the Unadvise method.
			    NewSinkHelper.m_OnRecordEndedDelegate = NewSink;
                m_aEventSinkHelpers.Add(NewSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
			
			
		}
		
		// remove a managed event subscriber delegate object for this connection point. We go through the sink collection
		// and find the delegate that matches the passed in delegate. Once that's done, we get the proper helper object,
		// call the Unadvise method by passing it the cookie we got during the call to Advise.
		public void remove_OnRecordEnded(_IDivaCallEvents_OnRecordEndedEventHandler NewSink)
		{
			System.Threading.Monitor.Enter(this);
            try
            {
                // make sure we have valid objects to work with
			    if (m_aEventSinkHelpers != null)
			    {
                    int i = m_aEventSinkHelpers.Count;
				    // make sure there are sinks to remove
				    if (0 < i)
				    {
				        // find the sink to remove
				        for (int j = 0; j < i; j++)
				        {
					        _IDivaCallEvents_SinkHelper tmpSink = (_IDivaCallEvents_SinkHelper) m_aEventSinkHelpers[j];
					
					        // look for the passed in delegate as a match
					        // we use Equals so we can match delegate chains
					        if (tmpSink.m_OnRecordEndedDelegate != null
						        && tmpSink.m_OnRecordEndedDelegate.Equals(NewSink))
					        {
						        // once found, remove it from the
						        // list, and unadvise the connection point
						        // using the saved cookie.
						        m_aEventSinkHelpers.RemoveAt(j);
						
						        // unadvise it using the cookie
						        m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
						
						        // if the collection is now empty
						        // do some self clean up... release the connection point
						        // and destroy our collection
						        if (1 < i)
						        {
						            // note that we don't release our hold on the connection point
						        }
						        else
						        {
						            // Final release: the shared list held only this helper. Both
						            // fields are then nulled so the next add runs Init.
						            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
						            m_ConnectionPoint = null;
						            m_aEventSinkHelpers = null;
                                }
						        // Leave after one removal; the shifted list and the old bound i
						        // cannot be walked further.
						        break;
					        }
				        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
		}

		
		// subscribe managed event subscribers to this connection point. The _IDivaCallEvents_OnDataAvailableEventHandler delegate
		// will be called whenever the OnDataAvailable event is fired. 
		// This code currently only handles sinking a connection point that's using the Automation marshaler. To handle custom
		// interface event interfaces, you will need to custom sink the event. (e.g. non-Dispatch based interfaces passed as [in]
		// to the Advise call.
		public void add_OnDataAvailable(_IDivaCallEvents_OnDataAvailableEventHandler NewSink)
		{
			// Same steps as add_OnIncomingCall. The helper stores only m_OnDataAvailableDelegate.
			System.Threading.Monitor.Enter(this);
            try
            {
                // test if the connection point was set up, if not, try to create it
			    if (m_ConnectionPoint == null)
			    {
				    Init();
			    }
			
			    //if the event interface has more than one method, we will need a sink for each method.
			    //For each new event subscriber we need to create a helper instance that implements
			    //the needed interface, pass it to the connection point advise method, and remember
			    //its IConnectionPoint.Advise assigned connection point cookie. When we remove an
			    //event subscriber, we need to find the right managed helper instance, and be
			    //able to revoke it from further sending events.
			
			    // create a new sink
			    _IDivaCallEvents_SinkHelper NewSinkHelper = new _IDivaCallEvents_SinkHelper();
			    int tmpCookie = 0;
			
			    // advise it via the connection point
			    // and get the cookie
			    m_ConnectionPoint.Advise(NewSinkHelper, out tmpCookie);
			    NewSinkHelper.m_dwCookie = tmpCookie;
			
			    // and save it off for later use... the value returned from Advise will identify
			    // this connection in the Unadvise method.
			    NewSinkHelper.m_OnDataAvailableDelegate = NewSink;
                m_aEventSinkHelpers.Add(NewSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
			
			
		}
		
		// remove a managed event subscriber delegate object for this connection point. We go through the sink collection
		// and find the delegate that matches the passed in delegate. Once that's done, we get the proper helper object,
		// call the Unadvise method by passing it the cookie we got during the call to Advise.
		public void remove_OnDataAvailable(_IDivaCallEvents_OnDataAvailableEventHandler NewSink)
		{
			System.Threading.Monitor.Enter(this);
            try
            {
                // make sure we have valid objects to work with
			    if (m_aEventSinkHelpers != null)
			    {
                    int i = m_aEventSinkHelpers.Count;
				    // make sure there are sinks to remove
				    if (0 < i)
				    {
				        // find the sink to remove
				        for (int j = 0; j < i; j++)
				        {
					        _IDivaCallEvents_SinkHelper tmpSink = (_IDivaCallEvents_SinkHelper) m_aEventSinkHelpers[j];
					
					        // look for the passed in delegate as a match
					        // we use Equals so we can match delegate chains
					        if (tmpSink.m_OnDataAvailableDelegate != null
						        && tmpSink.m_OnDataAvailableDelegate.Equals(NewSink))
					        {
						        // once found, remove it from the
						        // list, and unadvise the connection point
						        // using the saved cookie.
						        m_aEventSinkHelpers.RemoveAt(j);
						
						        // unadvise it using the cookie
						        m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
						
						        // if the collection is now empty
						        // do some self clean up... release the connection point
						        // and destroy our collection
						        if (1 < i)
						        {
						            // note that we don't release our hold on the connection point
						        }
						        else
						        {
						            // Runs only when no subscription of any event remains after
						            // this removal.
						            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
						            m_ConnectionPoint = null;
						            m_aEventSinkHelpers = null;
                                }
						        // One match is removed per call; a duplicate subscription stays
						        // advised until a second remove call.
						        break;
					        }
				        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
		}

		
		// subscribe managed event subscribers to this connection point. The _IDivaCallEvents_OnToneReceivedEventHandler delegate
		// will be called whenever the OnToneReceived event is fired. 
		// This code currently only handles sinking a connection point that's using the Automation marshaler. To handle custom
		// interface event interfaces, you will need to custom sink the event. (e.g. non-Dispatch based interfaces passed as [in]
		// to the Advise call.
		public void add_OnToneReceived(_IDivaCallEvents_OnToneReceivedEventHandler NewSink)
		{
			// Same steps as add_OnIncomingCall. The helper stores only m_OnToneReceivedDelegate
			// and its cookie.
			System.Threading.Monitor.Enter(this);
            try
            {
                // test if the connection point was set up, if not, try to create it
			    if (m_ConnectionPoint == null)
			    {
				    Init();
			    }
			
			    //if the event interface has more than one method, we will need a sink for each method.
			    //For each new event subscriber we need to create a helper instance that implements
			    //the needed interface, pass it to the connection point advise method, and remember
			    //its IConnectionPoint.Advise assigned connection point cookie. When we remove an
			    //event subscriber, we need to find the right managed helper instance, and be
			    //able to revoke it from further sending events.
			
			    // create a new sink
			    _IDivaCallEvents_SinkHelper NewSinkHelper = new _IDivaCallEvents_SinkHelper();
			    int tmpCookie = 0;
			
			    // advise it via the connection point
			    // and get the cookie
			    m_ConnectionPoint.Advise(NewSinkHelper, out tmpCookie);
			    NewSinkHelper.m_dwCookie = tmpCookie;
			
			    // and save it off for later use... the value returned from Advise will identify
			    // this connection in the Unadvise method.
			    NewSinkHelper.m_OnToneReceivedDelegate = NewSink;
                m_aEventSinkHelpers.Add(NewSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
			
			
		}
		
		// remove a managed event subscriber delegate object for this connection point. We go through the sink collection
		// and find the delegate that matches the passed in delegate. Once that's done, we get the proper helper object,
		// call the Unadvise method by passing it the cookie we got during the call to Advise.
		public void remove_OnToneReceived(_IDivaCallEvents_OnToneReceivedEventHandler NewSink)
		{
			System.Threading.Monitor.Enter(this);
            try
            {
                // make sure we have valid objects to work with
			    if (m_aEventSinkHelpers != null)
			    {
                    int i = m_aEventSinkHelpers.Count;
				    // make sure there are sinks to remove
				    if (0 < i)
				    {
				        // find the sink to remove
				        for (int j = 0; j < i; j++)
				        {
					        _IDivaCallEvents_SinkHelper tmpSink = (_IDivaCallEvents_SinkHelper) m_aEventSinkHelpers[j];
					
					        // look for the passed in delegate as a match
					        // we use Equals so we can match delegate chains
					        if (tmpSink.m_OnToneReceivedDelegate != null
						        && tmpSink.m_OnToneReceivedDelegate.Equals(NewSink))
					        {
						        // once found, remove it from the
						        // list, and unadvise the connection point
						        // using the saved cookie.
						        m_aEventSinkHelpers.RemoveAt(j);
						
						        // unadvise it using the cookie
						        m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
						
						        // if the collection is now empty
						        // do some self clean up... release the connection point
						        // and destroy our collection
						        if (1 < i)
						        {
						            // note that we don't release our hold on the connection point
						        }
						        else
						        {
						            // Last helper of any kind removed, so the connection point
						            // wrapper is released and the next add starts over with Init.
						            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
						            m_ConnectionPoint = null;
						            m_aEventSinkHelpers = null;
                                }
						        // Required after RemoveAt, because the loop bound i still holds
						        // the old count.
						        break;
					        }
				        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
		}

		
		// subscribe managed event subscribers to this connection point. The _IDivaCallEvents_OnSuppServeCompletedEventHandler delegate
		// will be called whenever the OnSuppServeCompleted event is fired. 
		// This code currently only handles sinking a connection point that's using the Automation marshaler. To handle custom
		// interface event interfaces, you will need to custom sink the event. (e.g. non-Dispatch based interfaces passed as [in]
		// to the Advise call.
		public void add_OnSuppServeCompleted(_IDivaCallEvents_OnSuppServeCompletedEventHandler NewSink)
		{
			// Same steps as add_OnIncomingCall, storing m_OnSuppServeCompletedDelegate on a new
			// helper.
			System.Threading.Monitor.Enter(this);
            try
            {
                // test if the connection point was set up, if not, try to create it
			    if (m_ConnectionPoint == null)
			    {
				    Init();
			    }
			
			    //if the event interface has more than one method, we will need a sink for each method.
			    //For each new event subscriber we need to create a helper instance that implements
			    //the needed interface, pass it to the connection point advise method, and remember
			    //its IConnectionPoint.Advise assigned connection point cookie. When we remove an
			    //event subscriber, we need to find the right managed helper instance, and be
			    //able to revoke it from further sending events.
			
			    // create a new sink
			    _IDivaCallEvents_SinkHelper NewSinkHelper = new _IDivaCallEvents_SinkHelper();
			    int tmpCookie = 0;
			
			    // advise it via the connection point
			    // and get the cookie
			    m_ConnectionPoint.Advise(NewSinkHelper, out tmpCookie);
			    NewSinkHelper.m_dwCookie = tmpCookie;
			
			    // and save it off for later use... the value returned from Advise will identify
			    // this connection in the Unadvise method.
			    NewSinkHelper.m_OnSuppServeCompletedDelegate = NewSink;
                m_aEventSinkHelpers.Add(NewSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
			
			
		}
		
		// remove a managed event subscriber delegate object for this connection point. We go through the sink collection
		// and find the delegate that matches the passed in delegate. Once that's done, we get the proper helper object,
		// call the Unadvise method by passing it the cookie we got during the call to Advise.
		public void remove_OnSuppServeCompleted(_IDivaCallEvents_OnSuppServeCompletedEventHandler NewSink)
		{
			System.Threading.Monitor.Enter(this);
            try
            {
                // make sure we have valid objects to work with
			    if (m_aEventSinkHelpers != null)
			    {
                    int i = m_aEventSinkHelpers.Count;
				    // make sure there are sinks to remove
				    if (0 < i)
				    {
				        // find the sink to remove
				        for (int j = 0; j < i; j++)
				        {
					        _IDivaCallEvents_SinkHelper tmpSink = (_IDivaCallEvents_SinkHelper) m_aEventSinkHelpers[j];
					
					        // look for the passed in delegate as a match
					        // we use Equals so we can match delegate chains
					        if (tmpSink.m_OnSuppServeCompletedDelegate != null
						        && tmpSink.m_OnSuppServeCompletedDelegate.Equals(NewSink))
					        {
						        // once found, remove it from the
						        // list, and unadvise the connection point
						        // using the saved cookie.
						        m_aEventSinkHelpers.RemoveAt(j);
						
						        // unadvise it using the cookie
						        m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
						
						        // if the collection is now empty
						        // do some self clean up... release the connection point
						        // and destroy our collection
						        if (1 < i)
						        {
						            // note that we don't release our hold on the connection point
						        }
						        else
						        {
						            // The connection point stays alive while any other event still
						            // has a helper in the shared list; it is released only here.
						            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
						            m_ConnectionPoint = null;
						            m_aEventSinkHelpers = null;
                                }
						        // Stop at the first match; the list has shifted beneath the stale
						        // bound i.
						        break;
					        }
				        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
		}


        // subscribe managed event subscribers to this connection point. The _IDivaCallEvents_OnFaxProcessedEventHandler delegate
        // will be called whenever the OnFaxProcessed event is fired. 
        // This code currently only handles sinking a connection point that's using the Automation marshaler. To handle custom
        // interface event interfaces, you will need to custom sink the event. (e.g. non-Dispatch based interfaces passed as [in]
        // to the Advise call.
        public void add_OnFaxProcessed(_IDivaCallEvents_OnFaxProcessedEventHandler NewSink)
        {
            // Same steps as add_OnIncomingCall. The helper stores only m_OnFaxProcessedDelegate
            // and its cookie.
            System.Threading.Monitor.Enter(this);
            try
            {
                // test if the connection point was set up, if not, try to create it
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                //if the event interface has more than one method, we will need a sink for each method.
                //For each new event subscriber we need to create a helper instance that implements
                //the needed interface, pass it to the connection point advise method, and remember
                //its IConnectionPoint.Advise assigned connection point cookie. When we remove an
                //event subscriber, we need to find the right managed helper instance, and be
                //able to revoke it from further sending events.

                // create a new sink
                _IDivaCallEvents_SinkHelper NewSinkHelper = new _IDivaCallEvents_SinkHelper();
                int tmpCookie = 0;

                // advise it via the connection point
                // and get the cookie
                m_ConnectionPoint.Advise(NewSinkHelper, out tmpCookie);
                NewSinkHelper.m_dwCookie = tmpCookie;

                // and save it off for later use... the value returned from Advise will identify
                // this connection in the Unadvise method.
                NewSinkHelper.m_OnFaxProcessedDelegate = NewSink;
                m_aEventSinkHelpers.Add(NewSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }


        }

        // remove a managed event subscriber delegate object for this connection point. We go through the sink collection
        // and find the delegate that matches the passed in delegate. Once that's done, we get the proper helper object,
        // call the Unadvise method by passing it the cookie we got during the call to Advise.
        public void remove_OnFaxProcessed(_IDivaCallEvents_OnFaxProcessedEventHandler NewSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // make sure we have valid objects to work with
                if (m_aEventSinkHelpers != null)
                {
                    int i = m_aEventSinkHelpers.Count;
                    // make sure there are sinks to remove
                    if (0 < i)
                    {
                        // find the sink to remove
                        for (int j = 0; j < i; j++)
                        {
                            _IDivaCallEvents_SinkHelper tmpSink = (_IDivaCallEvents_SinkHelper)m_aEventSinkHelpers[j];

                            // look for the passed in delegate as a match
                            // we use Equals so we can match delegate chains
                            if (tmpSink.m_OnFaxProcessedDelegate != null
                                && tmpSink.m_OnFaxProcessedDelegate.Equals(NewSink))
                            {
                                // once found, remove it from the
                                // list, and unadvise the connection point
                                // using the saved cookie.
                                m_aEventSinkHelpers.RemoveAt(j);

                                // unadvise it using the cookie
                                m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);

                                // if the collection is now empty
                                // do some self clean up... release the connection point
                                // and destroy our collection
                                if (1 < i)
                                {
                                    // note that we don't release our hold on the connection point
                                }
                                else
                                {
                                    // Reached only when the whole shared list, across all events,
                                    // has just become empty.
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                // Breaking avoids reading a shifted or out-of-range index after
                                // RemoveAt.
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }


        // subscribe managed event subscribers to this connection point. The _IDivaCallEvents_OnFaxPageProcessedEventHandler delegate
        // will be called whenever the OnFaxPageProcessed event is fired. 
        // This code currently only handles sinking a connection point that's using the Automation marshaler. To handle custom
        // interface event interfaces, you will need to custom sink the event. (e.g. non-Dispatch based interfaces passed as [in]
        // to the Advise call.
        public void add_OnFaxPageProcessed(_IDivaCallEvents_OnFaxPageProcessedEventHandler NewSink)
        {
            // Same steps as add_OnIncomingCall. The helper stores only
            // m_OnFaxPageProcessedDelegate, separate from any OnFaxProcessed subscription.
            System.Threading.Monitor.Enter(this);
            try
            {
                // test if the connection point was set up, if not, try to create it
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                //if the event interface has more than one method, we will need a sink for each method.
                //For each new event subscriber we need to create a helper instance that implements
                //the needed interface, pass it to the connection point advise method, and remember
                //its IConnectionPoint.Advise assigned connection point cookie. When we remove an
                //event subscriber, we need to find the right managed helper instance, and be
                //able to revoke it from further sending events.

                // create a new sink
                _IDivaCallEvents_SinkHelper NewSinkHelper = new _IDivaCallEvents_SinkHelper();
                int tmpCookie = 0;

                // advise it via the connection point
                // and get the cookie
                m_ConnectionPoint.Advise(NewSinkHelper, out tmpCookie);
                NewSinkHelper.m_dwCookie = tmpCookie;

                // and save it off for later use... the value returned from Advise will identify
                // this connection in the Unadvise method.
                NewSinkHelper.m_OnFaxPageProcessedDelegate = NewSink;
                m_aEventSinkHelpers.Add(NewSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }


        }

        // remove a managed event subscriber delegate object for this connection point. We go through the sink collection
        // and find the delegate that matches the passed in delegate. Once that's done, we get the proper helper object,
        // call the Unadvise method by passing it the cookie we got during the call to Advise.
        public void remove_OnFaxPageProcessed(_IDivaCallEvents_OnFaxPageProcessedEventHandler NewSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // make sure we have valid objects to work with
                if (m_aEventSinkHelpers != null)
                {
                    int i = m_aEventSinkHelpers.Count;
                    // make sure there are sinks to remove
                    if (0 < i)
                    {
                        // find the sink to remove
                        for (int j = 0; j < i; j++)
                        {
                            _IDivaCallEvents_SinkHelper tmpSink = (_IDivaCallEvents_SinkHelper)m_aEventSinkHelpers[j];

                            // look for the passed in delegate as a match
                            // we use Equals so we can match delegate chains
                            if (tmpSink.m_OnFaxPageProcessedDelegate != null
                                && tmpSink.m_OnFaxPageProcessedDelegate.Equals(NewSink))
                            {
                                // once found, remove it from the
                                // list, and unadvise the connection point
                                // using the saved cookie.
                                m_aEventSinkHelpers.RemoveAt(j);

                                // unadvise it using the cookie
                                m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);

                                // if the collection is now empty
                                // do some self clean up... release the connection point
                                // and destroy our collection
                                if (1 < i)
                                {
                                    // note that we don't release our hold on the connection point
                                }
                                else
                                {
                                    // Last subscription of any kind is gone, so the wrapper is
                                    // released and both fields are reset together.
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                // Required: i no longer matches Count after RemoveAt.
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }


        // subscribe managed event subscribers to this connection point. The _IDivaCallEvents_OnCallProgressEventHandler delegate
        // will be called whenever the OnCallProgress event is fired. 
        // This code currently only handles sinking a connection point that's using the Automation marshaler. To handle custom
        // interface event interfaces, you will need to custom sink the event. (e.g. non-Dispatch based interfaces passed as [in]
        // to the Advise call.
        public void add_OnCallProgress(_IDivaCallEvents_OnCallProgressEventHandler NewSink)
        {
            // Same steps as add_OnIncomingCall, storing m_OnCallProgressDelegate and its own
            // cookie.
            System.Threading.Monitor.Enter(this);
            try
            {
                // test if the connection point was set up, if not, try to create it
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                //if the event interface has more than one method, we will need a sink for each method.
                //For each new event subscriber we need to create a helper instance that implements
                //the needed interface, pass it to the connection point advise method, and remember
                //its IConnectionPoint.Advise assigned connection point cookie. When we remove an
                //event subscriber, we need to find the right managed helper instance, and be
                //able to revoke it from further sending events.

                // create a new sink
                _IDivaCallEvents_SinkHelper NewSinkHelper = new _IDivaCallEvents_SinkHelper();
                int tmpCookie = 0;

                // advise it via the connection point
                // and get the cookie
                m_ConnectionPoint.Advise(NewSinkHelper, out tmpCookie);
                NewSinkHelper.m_dwCookie = tmpCookie;

                // and save it off for later use... the value returned from Advise will identify
                // this connection in the Unadvise method.
                NewSinkHelper.m_OnCallProgressDelegate = NewSink;
                m_aEventSinkHelpers.Add(NewSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }


        }

        // remove a managed event subscriber delegate object for this connection point. We go through the sink collection
        // and find the delegate that matches the passed in delegate. Once that's done, we get the proper helper object,
        // call the Unadvise method by passing it the cookie we got during the call to Advise.
        public void remove_OnCallProgress(_IDivaCallEvents_OnCallProgressEventHandler NewSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // make sure we have valid objects to work with
                if (m_aEventSinkHelpers != null)
                {
                    int i = m_aEventSinkHelpers.Count;
                    // make sure there are sinks to remove
                    if (0 < i)
                    {
                        // find the sink to remove
                        for (int j = 0; j < i; j++)
                        {
                            _IDivaCallEvents_SinkHelper tmpSink = (_IDivaCallEvents_SinkHelper)m_aEventSinkHelpers[j];

                            // look for the passed in delegate as a match
                            // we use Equals so we can match delegate chains
                            if (tmpSink.m_OnCallProgressDelegate != null
                                && tmpSink.m_OnCallProgressDelegate.Equals(NewSink))
                            {
                                // once found, remove it from the
                                // list, and unadvise the connection point
                                // using the saved cookie.
                                m_aEventSinkHelpers.RemoveAt(j);

                                // unadvise it using the cookie
                                m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);

                                // if the collection is now empty
                                // do some self clean up... release the connection point
                                // and destroy our collection
                                if (1 < i)
                                {
                                    // note that we don't release our hold on the connection point
                                }
                                else
                                {
                                    // Only the removal that empties the shared list releases the
                                    // connection point; earlier removals leave it held.
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                // Stop after one removal; a second identical subscription needs
                                // its own remove call.
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }


        // subscribe managed event subscribers to this connection point. The _IDivaCallEvents_OnSingleToneDetectedEventHandler delegate
        // will be called whenever the OnSingleToneDetected event is fired. 
        // This code currently only handles sinking a connection point that's using the Automation marshaler. To handle custom
        // interface event interfaces, you will need to custom sink the event. (e.g. non-Dispatch based interfaces passed as [in]
        // to the Advise call.
        public void add_OnSingleToneDetected(_IDivaCallEvents_OnSingleToneDetectedEventHandler NewSink)
        {
            // Same steps as add_OnIncomingCall. The helper stores only
            // m_OnSingleToneDetectedDelegate.
            System.Threading.Monitor.Enter(this);
            try
            {
                // test if the connection point was set up, if not, try to create it
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                //if the event interface has more than one method, we will need a sink for each method.
                //For each new event subscriber we need to create a helper instance that implements
                //the needed interface, pass it to the connection point advise method, and remember
                //its IConnectionPoint.Advise assigned connection point cookie. When we remove an
                //event subscriber, we need to find the right managed helper instance, and be
                //able to revoke it from further sending events.

                // create a new sink
                _IDivaCallEvents_SinkHelper NewSinkHelper = new _IDivaCallEvents_SinkHelper();
                int tmpCookie = 0;

                // advise it via the connection point
                // and get the cookie
                m_ConnectionPoint.Advise(NewSinkHelper, out tmpCookie);
                NewSinkHelper.m_dwCookie = tmpCookie;

                // and save it off for later use... the value returned from Advise will identify
                // this connection in the Unadvise method.
                NewSinkHelper.m_OnSingleToneDetectedDelegate = NewSink;
                m_aEventSinkHelpers.Add(NewSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }


        }

        // remove a managed event subscriber delegate object for this connection point. We go through the sink collection
        // and find the delegate that matches the passed in delegate. Once that's done, we get the proper helper object,
        // call the Unadvise method by passing it the cookie we got during the call to Advise.
        public void remove_OnSingleToneDetected(_IDivaCallEvents_OnSingleToneDetectedEventHandler NewSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // make sure we have valid objects to work with
                if (m_aEventSinkHelpers != null)
                {
                    int i = m_aEventSinkHelpers.Count;
                    // make sure there are sinks to remove
                    if (0 < i)
                    {
                        // find the sink to remove
                        for (int j = 0; j < i; j++)
                        {
                            _IDivaCallEvents_SinkHelper tmpSink = (_IDivaCallEvents_SinkHelper)m_aEventSinkHelpers[j];

                            // look for the passed in delegate as a match
                            // we use Equals so we can match delegate chains
                            if (tmpSink.m_OnSingleToneDetectedDelegate != null
                                && tmpSink.m_OnSingleToneDetectedDelegate.Equals(NewSink))
                            {
                                // once found, remove it from the
                                // list, and unadvise the connection point
                                // using the saved cookie.
                                m_aEventSinkHelpers.RemoveAt(j);

                                // unadvise it using the cookie
                                m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);

                                // if the collection is now empty
                                // do some self clean up... release the connection point
                                // and destroy our collection
                                if (1 < i)
                                {
                                    // note that we don't release our hold on the connection point
                                }
                                else
                                {
                                    // Runs only when this was the last helper in the list across
                                    // all event kinds.
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                // Required, because the later entries have shifted and i is stale.
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }


        // subscribe managed event subscribers to this connection point. The _IDivaCallEvents_OnDualToneDetectedEventHandler delegate
        // will be called whenever the OnDualToneDetected event is fired. 
        // This code currently only handles sinking a connection point that's using the Automation marshaler. To handle custom
        // interface event interfaces, you will need to custom sink the event. (e.g. non-Dispatch based interfaces passed as [in]
        // to the Advise call.
        public void add_OnDualToneDetected(_IDivaCallEvents_OnDualToneDetectedEventHandler NewSink)
        {
            // Same steps as add_OnIncomingCall. The helper stores only
            // m_OnDualToneDetectedDelegate and its cookie.
            System.Threading.Monitor.Enter(this);
            try
            {
                // test if the connection point was set up, if not, try to create it
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                //if the event interface has more than one method, we will need a sink for each method.
                //For each new event subscriber we need to create a helper instance that implements
                //the needed interface, pass it to the connection point advise method, and remember
                //its IConnectionPoint.Advise assigned connection point cookie. When we remove an
                //event subscriber, we need to find the right managed helper instance, and be
                //able to revoke it from further sending events.

                // create a new sink
                _IDivaCallEvents_SinkHelper NewSinkHelper = new _IDivaCallEvents_SinkHelper();
                int tmpCookie = 0;

                // advise it via the connection point
                // and get the cookie
                m_ConnectionPoint.Advise(NewSinkHelper, out tmpCookie);
                NewSinkHelper.m_dwCookie = tmpCookie;

                // and save it off for later use... the value returned from Advise will identify
                // this connection in the Unadvise method.
                NewSinkHelper.m_OnDualToneDetectedDelegate = NewSink;
                m_aEventSinkHelpers.Add(NewSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }


        }

        // remove a managed event subscriber delegate object for this connection point. We go through the sink collection
        // and find the delegate that matches the passed in delegate. Once that's done, we get the proper helper object,
        // call the Unadvise method by passing it the cookie we got during the call to Advise.
        public void remove_OnDualToneDetected(_IDivaCallEvents_OnDualToneDetectedEventHandler NewSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // make sure we have valid objects to work with
                if (m_aEventSinkHelpers != null)
                {
                    int i = m_aEventSinkHelpers.Count;
                    // make sure there are sinks to remove
                    if (0 < i)
                    {
                        // find the sink to remove
                        for (int j = 0; j < i; j++)
                        {
                            _IDivaCallEvents_SinkHelper tmpSink = (_IDivaCallEvents_SinkHelper)m_aEventSinkHelpers[j];

                            // look for the passed in delegate as a match
                            // we use Equals so we can match delegate chains
                            if (tmpSink.m_OnDualToneDetectedDelegate != null
                                && tmpSink.m_OnDualToneDetectedDelegate.Equals(NewSink))
                            {
                                // once found, remove it from the
                                // list, and unadvise the connection point
                                // using the saved cookie.
                                m_aEventSinkHelpers.RemoveAt(j);

                                // unadvise it using the cookie
                                m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);

                                // if the collection is now empty
                                // do some self clean up... release the connection point
                                // and destroy our collection
                                if (1 < i)
                                {
                                    // note that we don't release our hold on the connection point
                                }
                                else
                                {
                                    // The last subscription of any event is gone, so the wrapper
                                    // is released and the next add runs Init again.
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                // Leave the loop; RemoveAt has moved the later entries down one
                                // index.
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }


        // subscribe managed event subscribers to this connection point. The _IDivaCallEvents_OnAMDFinishedEventHandler delegate
        // will be called whenever the OnAMDFinished event is fired. 
        // This code currently only handles sinking a connection point that's using the Automation marshaler. To handle custom
        // interface event interfaces, you will need to custom sink the event. (e.g. non-Dispatch based interfaces passed as [in]
        // to the Advise call.
        public void add_OnAMDFinished(_IDivaCallEvents_OnAMDFinishedEventHandler NewSink)
        {
            // Same steps as add_OnIncomingCall, storing m_OnAMDFinishedDelegate on a new helper
            // with its own cookie.
            System.Threading.Monitor.Enter(this);
            try
            {
                // test if the connection point was set up, if not, try to create it
                if (m_ConnectionPoint == null)
                {
                    Init();
                }

                //if the event interface has more than one method, we will need a sink for each method.
                //For each new event subscriber we need to create a helper instance that implements
                //the needed interface, pass it to the connection point advise method, and remember
                //its IConnectionPoint.Advise assigned connection point cookie. When we remove an
                //event subscriber, we need to find the right managed helper instance, and be
                //able to revoke it from further sending events.

                // create a new sink
                _IDivaCallEvents_SinkHelper NewSinkHelper = new _IDivaCallEvents_SinkHelper();
                int tmpCookie = 0;

                // advise it via the connection point
                // and get the cookie
                m_ConnectionPoint.Advise(NewSinkHelper, out tmpCookie);
                NewSinkHelper.m_dwCookie = tmpCookie;

                // and save it off for later use... the value returned from Advise will identify
                // this connection in the Unadvise method.
                NewSinkHelper.m_OnAMDFinishedDelegate = NewSink;
                m_aEventSinkHelpers.Add(NewSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }


        }

        // remove a managed event subscriber delegate object for this connection point. We go through the sink collection
        // and find the delegate that matches the passed in delegate. Once that's done, we get the proper helper object,
        // call the Unadvise method by passing it the cookie we got during the call to Advise.
        public void remove_OnAMDFinished(_IDivaCallEvents_OnAMDFinishedEventHandler NewSink)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // make sure we have valid objects to work with
                if (m_aEventSinkHelpers != null)
                {
                    int i = m_aEventSinkHelpers.Count;
                    // make sure there are sinks to remove
                    if (0 < i)
                    {
                        // find the sink to remove
                        for (int j = 0; j < i; j++)
                        {
                            _IDivaCallEvents_SinkHelper tmpSink = (_IDivaCallEvents_SinkHelper)m_aEventSinkHelpers[j];

                            // look for the passed in delegate as a match
                            // we use Equals so we can match delegate chains
                            if (tmpSink.m_OnAMDFinishedDelegate != null
                                && tmpSink.m_OnAMDFinishedDelegate.Equals(NewSink))
                            {
                                // once found, remove it from the
                                // list, and unadvise the connection point
                                // using the saved cookie.
                                m_aEventSinkHelpers.RemoveAt(j);

                                // unadvise it using the cookie
                                m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);

                                // if the collection is now empty
                                // do some self clean up... release the connection point
                                // and destroy our collection
                                if (1 < i)
                                {
                                    // note that we don't release our hold on the connection point
                                }
                                else
                                {
                                    // Released only when the shared list held this single helper
                                    // before removal, whatever events were subscribed earlier.
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                // Required after RemoveAt, because the list is now shorter than
                                // the bound i.
                                break;
                            }
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }


		// this is a constructor that takes an argument which is the
		// ConnectionPointContainer that will hold onto our connection point
		public _IDivaCallEvents_EventProvider(object ObjectWithEvents)
		{
			// When ObjectWithEvents is a COM object, this cast is a QueryInterface, and an object
			// that lacks IConnectionPointContainer throws InvalidCastException here. No connection
			// point is looked up until the first add. A null argument is stored as is and only
			// fails later, when Init calls FindConnectionPoint on it.
			m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) ObjectWithEvents;
		}
		
		/// <summary>
		/// Invokes Object.Finalize on this instance through reflection, because C# does not allow
		/// calling it directly. It then suppresses finalization so the runtime does not run a
		/// finalizer for this instance later. It does not touch m_ConnectionPoint, the helper list
		/// or the registrations; in this code those are released only by removing every
		/// subscription.
		/// </summary>
		public void Dispose()
        {
            typeof(object).GetMethod("Finalize", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(this, null);
            System.GC.SuppressFinalize(this);
        }
    }
    #endregion Event delegate proxies
}
#pragma warning restore 108, 162
