/*
 * Completes the event provider for the Media control by turning the fifteen .NET events into calls
 * to the provider's add_ and remove_ methods, and by shutting down the COM connection point those
 * methods use. A subscription comes in through an event accessor, goes on to add_, and leaves
 * through remove_ or, all at once, through Finalize. Finalize works on two pieces of provider
 * state: the connection point, and the list of sink helpers, each of which holds the cookie it was
 * advised under. It holds the lock on the provider object itself while it works.
 */
using System;
using System.Runtime.InteropServices;
using System.Threading;

namespace MEDIALib
{
    internal sealed partial class _DMediaEvents_EventProvider
    {
        // The interface's events are implemented explicitly, because the add_ and remove_ methods
        // in _DMediaEvents_EventProvider.cs already take the accessor names; each event hands on
        // to its two methods.
        event _DMediaEvents_OnMDTriggeredEventHandler _DMediaEvents_Event.OnMDTriggered
        {
            add { this.add_OnMDTriggered(value); }
            remove { this.remove_OnMDTriggered(value); }
        }
        event _DMediaEvents_OnReqFSOffEventHandler _DMediaEvents_Event.OnReqFSOff
        {
            add { this.add_OnReqFSOff(value); }
            remove { this.remove_OnReqFSOff(value); }
        }
        event _DMediaEvents_OnAVIConverterStopEventHandler _DMediaEvents_Event.OnAVIConverterStop
        {
            add { this.add_OnAVIConverterStop(value); }
            remove { this.remove_OnAVIConverterStop(value); }
        }
        event _DMediaEvents_OnLButtonDblClkEventHandler _DMediaEvents_Event.OnLButtonDblClk
        {
            add { this.add_OnLButtonDblClk(value); }
            remove { this.remove_OnLButtonDblClk(value); }
        }
        event _DMediaEvents_OnAudioPostErrorEventHandler _DMediaEvents_Event.OnAudioPostError
        {
            add { this.add_OnAudioPostError(value); }
            remove { this.remove_OnAudioPostError(value); }
        }
        event _DMediaEvents_OnEventTriggeredEventHandler _DMediaEvents_Event.OnEventTriggered
        {
            add { this.add_OnEventTriggered(value); }
            remove { this.remove_OnEventTriggered(value); }
        }
        event _DMediaEvents_OnDlgLButtonDownEventHandler _DMediaEvents_Event.OnDlgLButtonDown
        {
            add { this.add_OnDlgLButtonDown(value); }
            remove { this.remove_OnDlgLButtonDown(value); }
        }
        event _DMediaEvents_OnDlgLButtonUpEventHandler _DMediaEvents_Event.OnDlgLButtonUp
        {
            add { this.add_OnDlgLButtonUp(value); }
            remove { this.remove_OnDlgLButtonUp(value); }
        }
        event _DMediaEvents_OnDlgRButtonDownEventHandler _DMediaEvents_Event.OnDlgRButtonDown
        {
            add { this.add_OnDlgRButtonDown(value); }
            remove { this.remove_OnDlgRButtonDown(value); }
        }
        event _DMediaEvents_OnDlgMouseMoveEventHandler _DMediaEvents_Event.OnDlgMouseMove
        {
            add { this.add_OnDlgMouseMove(value); }
            remove { this.remove_OnDlgMouseMove(value); }
        }
        event _DMediaEvents_OnDlgMouseWheelEventHandler _DMediaEvents_Event.OnDlgMouseWheel
        {
            add { this.add_OnDlgMouseWheel(value); }
            remove { this.remove_OnDlgMouseWheel(value); }
        }
        event _DMediaEvents_OnLButtonDownEventHandler _DMediaEvents_Event.OnLButtonDown
        {
            add { this.add_OnLButtonDown(value); }
            remove { this.remove_OnLButtonDown(value); }
        }
        event _DMediaEvents_OnLButtonUpEventHandler _DMediaEvents_Event.OnLButtonUp
        {
            add { this.add_OnLButtonUp(value); }
            remove { this.remove_OnLButtonUp(value); }
        }
        event _DMediaEvents_OnRButtonDownEventHandler _DMediaEvents_Event.OnRButtonDown
        {
            add { this.add_OnRButtonDown(value); }
            remove { this.remove_OnRButtonDown(value); }
        }
        event _DMediaEvents_OnRButtonUpEventHandler _DMediaEvents_Event.OnRButtonUp
        {
            add { this.add_OnRButtonUp(value); }
            remove { this.remove_OnRButtonUp(value); }
        }

        /// <summary>
        /// Teardown called by Dispose: unadvises every sink helper still connected and releases the
        /// connection point. Errors from a control that is already gone are ignored.
        /// </summary>
        public void Finalize()
        {
            // Locking on the provider object makes teardown wait for any other code holding the
            // same lock. The Monitor.Exit in finally releases the lock even when the catch below
            // swallows an exception.
            Monitor.Enter(this);
            try
            {
                // With no connection point there is no sink to unadvise and no reference to
                // release, so the method only takes and drops the lock.
                if (this.m_ConnectionPoint != null)
                {
                    foreach (_DMediaEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    {
                        // Each helper is unadvised by the cookie it stored, which is the key the
                        // connection point uses to find that sink. The helpers are not removed
                        // from the list. An exception from any call in this block ends the
                        // teardown at that point, and the empty catch swallows it.
                        this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }
                    // The connection point is released only after the loop, because Unadvise needs
                    // it still alive. ReleaseComObject drops the runtime wrapper's reference to
                    // it, but the field itself keeps the wrapper.
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                }
            }
            catch (Exception)
            {
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
    }
}
