/*
 * Connects .NET event subscription to a COM connection point. The constructor stores the source
 * object as an IConnectionPointContainer, and the first add call looks up the connection point for
 * one interface ID and creates the sink list. Each add creates a new sink helper, registers it
 * with Advise, and stores the returned cookie and the handler on it. It then appends the sink to
 * one list shared by all three event kinds. Each remove finds the first sink holding an equal
 * handler, drops it and calls Unadvise with its cookie, and it releases the connection point once
 * the list empties, so the next add starts again with a lookup. All add and remove calls lock on
 * the instance.
 */
namespace DIVASDKLib
{
    #region _IDivaConferenceEvents_EventProvider Class
    internal sealed partial class _IDivaConferenceEvents_EventProvider : _IDivaConferenceEvents_Event , System.IDisposable
    {
        #region Container, Cookies and Sink Helpers
        /// <summary>
        /// Set once by the constructor and read by Init each time the connection point has to be
        /// found again.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One list holds the sinks of all three events, and each sink carries one handler and its
        /// cookie. The list is null before the first add and again after the last remove, at the
        /// same times as m_ConnectionPoint.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers = null;
        /// <summary>
        /// Null means not initialized; the add methods test this field, not the list, to decide
        /// whether to call Init.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint = null;
        #endregion Container, Cookies and Sink Helpers

        #region Event Providers
        #region Get Connection Point Container void for each event
        /// <summary>
        /// Must run under the instance lock and only while m_ConnectionPoint is null, because it
        /// replaces the sink list with a new empty one. If FindConnectionPoint throws, the calling
        /// add method fails before reaching Advise.
        /// </summary>
        private void Init()
        {
            {
                System.Runtime.InteropServices.ComTypes.IConnectionPoint pICP = null;
                // Interface ID passed to FindConnectionPoint; the container returns the connection
                // point for exactly this interface.
                System.Guid IID__IDivaConferenceEvents = new System.Guid(new byte[]{228,181,113,254,234,226,176,65,144,112,234,89,99,255,37,153});
                m_ConnectionPointContainer.FindConnectionPoint(ref IID__IDivaConferenceEvents, out pICP);
                m_ConnectionPoint = (System.Runtime.InteropServices.ComTypes.IConnectionPoint) pICP;
                m_aEventSinkHelpers = new System.Collections.ArrayList();
            } 
        }
        #endregion

        #region OnVoiceStreamed
        #region add_OnVoiceStreamedEvent
        public void add_OnVoiceStreamed(_IDivaConferenceEvents_OnVoiceStreamedEventHandler handler)
        {
            // Locks on the instance so that Init, Advise and the list append happen as one step
            // relative to other add and remove calls on this object.
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)  // Not initialized yet
                {
                    // No COM connection exists until the first handler of any of the three kinds
                    // is added, and none exists again after the last one is removed.
                    Init();
                }

                // Each add gets its own sink and its own Advise call, even for the same handler.
                // Adding one handler twice gives two sinks with two cookies, and each needs its
                // own remove.
                _IDivaConferenceEvents_SinkHelper _IDivaConferenceEvents_SinkObject = new _IDivaConferenceEvents_SinkHelper();  
                int cookie = 0;
                // If Advise throws, the sink never reaches the list, and the finally block still
                // releases the lock.
                m_ConnectionPoint.Advise(_IDivaConferenceEvents_SinkObject, out cookie);
                _IDivaConferenceEvents_SinkObject.m_dwCookie = cookie;    	//Needed for Unadvise
                // Only this event's delegate field is set on the sink, which is how the remove
                // methods tell sinks of different events apart in the shared list.
                _IDivaConferenceEvents_SinkObject.m_OnVoiceStreamedDelegate = handler;
                m_aEventSinkHelpers.Add(_IDivaConferenceEvents_SinkObject);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        #endregion

        #region remove_OnVoiceStreamedEvent
        public void remove_OnVoiceStreamed(_IDivaConferenceEvents_OnVoiceStreamedEventHandler handler)
        {                                
            // Takes the same instance lock as the add methods, so the list and the connection
            // point cannot change during the search.
            System.Threading.Monitor.Enter(this);
            try
            {
                // A null list means no handler of any kind is registered, either because none was
                // ever added or because the last one was removed.
                if (m_aEventSinkHelpers != null)
                {
                    int nCount = m_aEventSinkHelpers.Count;
                    bool bFound = false;
                    
                    // Search for handler in our sink list
                    for (int i = 0; i < nCount; i++)
                    {
                        // Matching uses delegate equality, which compares target and method, so a
                        // separately created delegate for the same method and object still
                        // matches. The loop stops at the first match, so one call removes one
                        // subscription.
                        _IDivaConferenceEvents_SinkHelper _IDivaConferenceEvents_SinkObject = (_IDivaConferenceEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if ((_IDivaConferenceEvents_SinkObject.m_OnVoiceStreamedDelegate != null) && ( _IDivaConferenceEvents_SinkObject.m_OnVoiceStreamedDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            // The cookie stored at Advise time identifies this sink to the
                            // connection point.
                            m_ConnectionPoint.Unadvise(_IDivaConferenceEvents_SinkObject.m_dwCookie);
                            // nCount was read before RemoveAt, so 1 means the list is now empty.
                            // It counts sinks of all three events: with one OnVoiceStreamed and
                            // one OnRecordEnded handler registered, removing either leaves the
                            // connection point held.
                            if (nCount == 1)  // last one?
                            {
                                // Releasing the connection point and nulling both fields returns
                                // the provider to its starting state, so a later add calls Init
                                // again.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }                           
                            bFound = true;
                            break;  // we're done
                        }
                    }
                
                    if (!bFound) // We should always find the delegate in our list
                    {
                        // Debug.Assert acts only in debug builds; in release builds, removing a
                        // handler that was never added returns quietly.
                        System.Diagnostics.Debug.Assert(false, "VoiceStreamed", "Could not find delegate to remove from _IDivaConferenceEvents_Event.OnVoiceStreamed()");
                    }
                }
                else // Something is wrong. Should never have a 0 count
                {
                    System.Diagnostics.Debug.Assert(false, "VoiceStreamed", "Delegate count is unexpectedly 0 in _IDivaConferenceEvents_Event.OnVoiceStreamed()");
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }                    
        }  
        #endregion
        #endregion

        #region OnRecordEnded
        #region add_OnRecordEndedEvent
        /// <summary>
        /// Same steps as add_OnVoiceStreamed, except the handler goes into the sink's record-ended
        /// delegate field.
        /// </summary>
        public void add_OnRecordEnded(_IDivaConferenceEvents_OnRecordEndedEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)  // Not initialized yet
                {
                    Init();
                }

                _IDivaConferenceEvents_SinkHelper _IDivaConferenceEvents_SinkObject = new _IDivaConferenceEvents_SinkHelper();  
                int cookie = 0;
                m_ConnectionPoint.Advise(_IDivaConferenceEvents_SinkObject, out cookie);
                _IDivaConferenceEvents_SinkObject.m_dwCookie = cookie;    	//Needed for Unadvise
                // Sinks created here are matched only by remove_OnRecordEnded.
                _IDivaConferenceEvents_SinkObject.m_OnRecordEndedDelegate = handler;
                m_aEventSinkHelpers.Add(_IDivaConferenceEvents_SinkObject);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        #endregion

        #region remove_OnRecordEndedEvent
        /// <summary>
        /// Same search as remove_OnVoiceStreamed, keyed on the record-ended delegate field. The
        /// last-sink check still counts the sinks of all three events.
        /// </summary>
        public void remove_OnRecordEnded(_IDivaConferenceEvents_OnRecordEndedEventHandler handler)
        {                                
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int nCount = m_aEventSinkHelpers.Count;
                    bool bFound = false;
                    
                    // Search for handler in our sink list
                    for (int i = 0; i < nCount; i++)
                    {
                        _IDivaConferenceEvents_SinkHelper _IDivaConferenceEvents_SinkObject = (_IDivaConferenceEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if ((_IDivaConferenceEvents_SinkObject.m_OnRecordEndedDelegate != null) && ( _IDivaConferenceEvents_SinkObject.m_OnRecordEndedDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(_IDivaConferenceEvents_SinkObject.m_dwCookie);
                            // Count taken before removal, so 1 means this was the last sink of any
                            // kind.
                            if (nCount == 1)  // last one?
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }                           
                            bFound = true;
                            break;  // we're done
                        }
                    }
                
                    if (!bFound) // We should always find the delegate in our list
                    {
                        // Active only in debug builds.
                        System.Diagnostics.Debug.Assert(false, "RecordEnded", "Could not find delegate to remove from _IDivaConferenceEvents_Event.OnRecordEnded()");
                    }
                }
                else // Something is wrong. Should never have a 0 count
                {
                    System.Diagnostics.Debug.Assert(false, "RecordEnded", "Delegate count is unexpectedly 0 in _IDivaConferenceEvents_Event.OnRecordEnded()");
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }                    
        }  
        #endregion
        #endregion

        #region OnMembersChanged
        #region add_OnMembersChangedEvent
        /// <summary>
        /// Same steps as the other add methods, storing the handler in the members-changed delegate
        /// field.
        /// </summary>
        public void add_OnMembersChanged(_IDivaConferenceEvents_OnMembersChangedEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)  // Not initialized yet
                {
                    Init();
                }

                _IDivaConferenceEvents_SinkHelper _IDivaConferenceEvents_SinkObject = new _IDivaConferenceEvents_SinkHelper();  
                int cookie = 0;
                m_ConnectionPoint.Advise(_IDivaConferenceEvents_SinkObject, out cookie);
                _IDivaConferenceEvents_SinkObject.m_dwCookie = cookie;    	//Needed for Unadvise
                // Sinks created here are matched only by remove_OnMembersChanged.
                _IDivaConferenceEvents_SinkObject.m_OnMembersChangedDelegate = handler;
                m_aEventSinkHelpers.Add(_IDivaConferenceEvents_SinkObject);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        #endregion

        #region remove_OnMembersChangedEvent
        /// <summary>
        /// Same search as the other remove methods, keyed on the members-changed delegate field.
        /// </summary>
        public void remove_OnMembersChanged(_IDivaConferenceEvents_OnMembersChangedEventHandler handler)
        {                                
            System.Threading.Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int nCount = m_aEventSinkHelpers.Count;
                    bool bFound = false;
                    
                    // Search for handler in our sink list
                    for (int i = 0; i < nCount; i++)
                    {
                        _IDivaConferenceEvents_SinkHelper _IDivaConferenceEvents_SinkObject = (_IDivaConferenceEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if ((_IDivaConferenceEvents_SinkObject.m_OnMembersChangedDelegate != null) && ( _IDivaConferenceEvents_SinkObject.m_OnMembersChangedDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(_IDivaConferenceEvents_SinkObject.m_dwCookie);
                            // Count taken before removal, so 1 means the shared list is now empty.
                            if (nCount == 1)  // last one?
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }                           
                            bFound = true;
                            break;  // we're done
                        }
                    }
                
                    if (!bFound) // We should always find the delegate in our list
                    {
                        // Active only in debug builds.
                        System.Diagnostics.Debug.Assert(false, "MembersChanged", "Could not find delegate to remove from _IDivaConferenceEvents_Event.OnMembersChanged()");
                    }
                }
                else // Something is wrong. Should never have a 0 count
                {
                    System.Diagnostics.Debug.Assert(false, "MembersChanged", "Delegate count is unexpectedly 0 in _IDivaConferenceEvents_Event.OnMembersChanged()");
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }                    
        }  
        #endregion
        #endregion

        #endregion Event Providers

        #region Constructor
        // Constructor
        public _IDivaConferenceEvents_EventProvider(object ConnectionPointSource)
        {
            // Casting a COM object to IConnectionPointContainer throws InvalidCastException if the
            // object does not support that interface. No connection point is looked up until the
            // first add.
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)ConnectionPointSource;
        }
        #endregion Constructor

        #region Dispose
        public void Dispose()
        {
            // Invoking a virtual method through reflection dispatches to the most derived
            // override, so this runs the instance's own finalization now rather than waiting for
            // the garbage collector.
            typeof(object).GetMethod("Finalize", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(this, null);
            // Stops the garbage collector from running finalization a second time after Dispose
            // has already run it.
            System.GC.SuppressFinalize(this);
        }
        #endregion Dispose
    }
    #endregion _IDivaConferenceEvents_EventProvider Class
}
