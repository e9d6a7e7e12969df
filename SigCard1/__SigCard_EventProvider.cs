/*
 * Bridges a COM connection point to managed CardReceived handlers. The constructor keeps the
 * connection point container, and the first add finds the connection point for __SigCard's GUID.
 * Each add advises a new __SigCard_SinkHelper that holds one handler and its cookie. Removing the
 * last sink, Dispose or Finalize unadvises, releases the connection point and drops the list, so a
 * later add starts over. Each member that touches this shared state locks on the instance.
 */
namespace SigCard1 {
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;
    
    
    // CLASS:    __SigCard_EventProvider
    // 
    // Provides the implementation of a strongly typed event
    // providing class for the source interface that defines the events.
    // 
    internal sealed partial class __SigCard_EventProvider : __SigCard_Event, IDisposable {
        private UCOMIConnectionPointContainer m_ConnectionPointContainer;

        private ArrayList m_aEventSinkHelpers;

        private UCOMIConnectionPoint m_ConnectionPoint;

        private void Init() {
            Guid iid = typeof(__SigCard).GUID;
            m_ConnectionPointContainer.FindConnectionPoint(ref iid, out m_ConnectionPoint);
            m_aEventSinkHelpers = new ArrayList();
        }
        
        public void add_CardReceived(__SigCard_CardReceivedEventHandler handler) {
            lock (this) {
                // This is null before the first add and after teardown, so either case runs Init
                // again with a fresh list.
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                __SigCard_SinkHelper eventSink = new __SigCard_SinkHelper();
                // Advise runs before the handler is stored, and the sink's CardReceived skips a
                // null delegate.
                m_ConnectionPoint.Advise(eventSink, out eventSink.m_dwCookie);
                eventSink.m_CardReceivedDelegate = handler;
                m_aEventSinkHelpers.Add(eventSink);
            }
        }
        
        public void remove_CardReceived(__SigCard_CardReceivedEventHandler handler) {
            lock (this) {
                // A null list gives zero, so removing a handler that was never added does nothing.
                int eventSinkCount = ((m_aEventSinkHelpers == null) ? 0 : m_aEventSinkHelpers.Count);
                for (int eventSinkIndex = 0; (eventSinkIndex < eventSinkCount); eventSinkIndex = (eventSinkIndex + 1)) {
                    __SigCard_SinkHelper eventSink = ((__SigCard_SinkHelper)(m_aEventSinkHelpers[eventSinkIndex]));
                    // Only the first equal sink is removed, so a handler added twice needs two
                    // removes.
                    if (((eventSink.m_CardReceivedDelegate != null) 
                                && eventSink.m_CardReceivedDelegate.Equals(handler))) {
                        m_aEventSinkHelpers.RemoveAt(eventSinkIndex);
                        m_ConnectionPoint.Unadvise(eventSink.m_dwCookie);
                        // The count was taken before RemoveAt, so 1 means the list is now empty.
                        if ((eventSinkCount == 1)) {
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            }
        }
        
        event __SigCard_CardReceivedEventHandler __SigCard_Event.CardReceived {
            add { add_CardReceived(value); }
            remove { remove_CardReceived(value); }
        }
        
        public __SigCard_EventProvider(object ConnectionPointContainer) {
            m_ConnectionPointContainer = ((UCOMIConnectionPointContainer)(ConnectionPointContainer));
        }
        
        public void Dispose() {
            Finalize();
            GC.SuppressFinalize(this);
        }
        
        /// <summary>
        /// Detaches every sink still advised and releases the connection point.
        /// </summary>
        public void Finalize() {
            // A null connection point means nothing is advised, so a repeat call does nothing.
            lock (this) {
                if ((m_ConnectionPoint != null)) {
                    foreach (__SigCard_SinkHelper eventSink in m_aEventSinkHelpers) {
                        m_ConnectionPoint.Unadvise(eventSink.m_dwCookie);
                    }
                    Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
        }
    }
}
