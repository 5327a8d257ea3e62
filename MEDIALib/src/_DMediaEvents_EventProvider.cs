/*
 * Routes the events of a COM object to .NET delegates through the connection-point protocol, with
 * one sink helper per subscription. The constructor keeps the object as a connection point
 * container. The first add_ call runs Init, which asks the container for one connection point and
 * starts an empty list of _DMediaEvents_SinkHelper objects. Each add_ method advises a new helper
 * that carries only its own event's delegate and keeps the cookie from Advise. Each remove_ method
 * unadvises the first matching helper; when that helper was the last one, it releases the
 * connection point and drops the list, so a later add_ starts again from Init.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Threading;

namespace MEDIALib
{
    internal sealed partial class _DMediaEvents_EventProvider : _DMediaEvents_Event, IDisposable
    {
        /// <summary>
        /// The constructor's object viewed through IConnectionPointContainer; Init queries it each
        /// time the connection point has to be found again, so it is kept even after the connection
        /// point is released.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one _DMediaEvents_SinkHelper per successful add_ call, for all event kinds
        /// together, in subscription order. It is null before the first add_ and again after the
        /// last helper is removed, and only Init creates it.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// The single connection point every helper is advised on. Null means it has not been
        /// looked up yet or was released after the last removal; each add_ method tests this field
        /// to decide whether Init must run.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Looks up the connection point and creates a fresh helper list. It is called only from
        /// add_ methods, while they hold the lock and while m_ConnectionPoint is null.
        /// </summary>
        private void Init()
        {
            IConnectionPoint tmp;
            // The Guid(byte[]) constructor needs exactly sixteen bytes; together they identify the
            // outgoing interface whose connection point is requested below.
            Guid g = new Guid(new byte[] {
                0xF0,
                0xBF,
                0x8E,
                0x67,
                4,
                0xA6,
                0xD5,
                0x4E,
                0x8C,
                0x98,
                0x37,
                0x6A,
                0xBB,
                0x9B,
                0xD8,
                0x88
            });
            // The ComTypes declaration turns a failing HRESULT into an exception. If the lookup
            // fails, nothing below runs: m_ConnectionPoint stays null, the calling add_ method
            // throws after its finally releases the lock, and a later add_ tries Init again.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref g, out tmp);
            this.m_ConnectionPoint = tmp;
            // The list is created only after the lookup succeeds. Init runs only while
            // m_ConnectionPoint is null, and the remove_ methods null this list together with the
            // connection point, so no advised helper is left outside the new list.
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Subscribes an OnMDTriggered handler by advising the connection point with a new helper.
        /// Every call adds its own helper and cookie, so the same handler added twice holds two
        /// helpers and needs two remove_ calls.
        /// </summary>
        public void add_OnMDTriggered(_DMediaEvents_OnMDTriggeredEventHandler value)
        {
            // Every add_ and remove_ method locks this same object, so they run one at a time. The
            // finally block releases the lock even when Init or Advise throws.
            Monitor.Enter(this);
            try
            {
                // The connection point is looked up on the first subscription, and again after the
                // last helper has been removed and the connection point released.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                // Each subscription gets its own helper; here only its OnMDTriggered delegate
                // field is assigned.
                _DMediaEvents_SinkHelper helper = new _DMediaEvents_SinkHelper();
                int pdwCookie = 0;
                // Advise hands the helper to the COM object as an event sink and returns a cookie
                // for this one connection. If Advise throws, the helper is never added to the
                // list.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                // The cookie is stored on the helper because remove_ passes it to Unadvise to end
                // exactly this connection.
                helper.m_dwCookie = pdwCookie;
                // The delegate is assigned after Advise returns, on the same helper object the COM
                // side now holds.
                helper.m_OnMDTriggeredDelegate = value;
                // A helper joins the list only after Advise succeeded, so every helper in the list
                // has a cookie from this connection point.
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes one OnMDTriggered handler. It scans the list for the first helper whose
        /// OnMDTriggered delegate equals value, then removes and unadvises it. It does nothing if
        /// no helper matches or if nothing was ever added.
        /// </summary>
        public void remove_OnMDTriggered(_DMediaEvents_OnMDTriggeredEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                // The list is null before the first add_ and after the last helper has been
                // removed; then there is nothing to unadvise.
                if (this.m_aEventSinkHelpers != null)
                {
                    // count is read before anything is removed. The loop stops at the first match,
                    // so the list never shrinks under the running index.
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    // An empty but non-null list, as left by Init when the first Advise throws, is
                    // skipped here. The do-while body reads index 0 before it tests the bound.
                    if (0 < count)
                    {
                        do
                        {
                            _DMediaEvents_SinkHelper helper = (_DMediaEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            // Delegate.Equals compares target and method (for multicast delegates,
                            // the whole invocation list), so a newly built delegate for the same
                            // method and target still matches. Helpers whose OnMDTriggered field
                            // is null are passed over.
                            if ((helper.m_OnMDTriggeredDelegate != null) && helper.m_OnMDTriggeredDelegate.Equals(value))
                            {
                                // The helper leaves the list before Unadvise is called. If
                                // Unadvise throws, the helper is already gone from the list, and
                                // finally still releases the lock.
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // count is the size before removal. With one OnMDTriggered and one
                                // OnLButtonUp helper, count is 2, one helper remains and the
                                // connection point stays. A later removal of the OnLButtonUp
                                // helper sees count 1 and falls through to the release.
                                if (1 < count)
                                {
                                    break;
                                }
                                // Reached only when the removed helper was the last one. Releasing
                                // the runtime callable wrapper drops the COM reference to the
                                // connection point now instead of at garbage collection.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                // Nulling the list together with the connection point keeps the
                                // state Init relies on. The next add_ then runs Init and looks up
                                // the connection point again.
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            // No match at this index; the scan continues until it reaches the
                            // count captured above.
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same steps as add_OnMDTriggered, but the helper carries the OnReqFSOff delegate. It
        /// shares the one list, so it also counts when any later removal decides whether to keep
        /// the connection point.
        /// </summary>
        public void add_OnReqFSOff(_DMediaEvents_OnReqFSOffEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DMediaEvents_SinkHelper helper = new _DMediaEvents_SinkHelper();
                int pdwCookie = 0;
                // If Advise throws after Init has succeeded, m_ConnectionPoint stays set and the
                // list stays empty. A retry then skips Init and advises again on the same
                // connection point.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnReqFSOffDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Finds and unadvises the first helper whose OnReqFSOff delegate equals value. A null
        /// value, or one never added, matches nothing and leaves the list and connection point
        /// unchanged.
        /// </summary>
        public void remove_OnReqFSOff(_DMediaEvents_OnReqFSOffEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DMediaEvents_SinkHelper helper = (_DMediaEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            // Helpers made by other add_ methods are skipped, because this test
                            // looks only at the OnReqFSOff field.
                            if ((helper.m_OnReqFSOffDelegate != null) && helper.m_OnReqFSOffDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // With three helpers in the list, count is 3 and this break keeps
                                // the connection point; only a count of 1 reaches the release
                                // below.
                                if (1 < count)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes an OnAVIConverterStop handler. The lock is taken before the null test on
        /// m_ConnectionPoint, so two threads cannot both run Init and replace each other's list.
        /// </summary>
        public void add_OnAVIConverterStop(_DMediaEvents_OnAVIConverterStopEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DMediaEvents_SinkHelper helper = new _DMediaEvents_SinkHelper();
                int pdwCookie = 0;
                // The cookie returned here is what remove_OnAVIConverterStop later passes to
                // Unadvise.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnAVIConverterStopDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes at most one helper per call, even when the same delegate was added several
        /// times; each extra subscription needs its own call.
        /// </summary>
        public void remove_OnAVIConverterStop(_DMediaEvents_OnAVIConverterStopEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DMediaEvents_SinkHelper helper = (_DMediaEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if ((helper.m_OnAVIConverterStopDelegate != null) && helper.m_OnAVIConverterStopDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                // Unadvise uses the cookie saved at subscription, so only this
                                // helper's connection ends and all other helpers stay advised.
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (1 < count)
                                {
                                    break;
                                }
                                // The release leaves m_ConnectionPointContainer untouched, which
                                // is why Init can look the connection point up again on a later
                                // add_.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes an OnLButtonDblClk handler. When this is the first subscription, or it
        /// follows the release of the connection point, Init runs before Advise.
        /// </summary>
        public void add_OnLButtonDblClk(_DMediaEvents_OnLButtonDblClkEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DMediaEvents_SinkHelper helper = new _DMediaEvents_SinkHelper();
                int pdwCookie = 0;
                // Each Advise gives a separate cookie, so the list holds one helper per
                // subscription rather than one per event kind.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnLButtonDblClkDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Walks the shared list in subscription order, so when the same handler was added twice,
        /// the helper from the earlier add is removed first.
        /// </summary>
        public void remove_OnLButtonDblClk(_DMediaEvents_OnLButtonDblClkEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DMediaEvents_SinkHelper helper = (_DMediaEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            // Only a helper created by add_OnLButtonDblClk has this field
                            // assigned, so the match never picks a helper of another event.
                            if ((helper.m_OnLButtonDblClkDelegate != null) && helper.m_OnLButtonDblClkDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Example: add OnLButtonDblClk, then OnRButtonDown. Removing the
                                // double-click handler sees count 2, breaks here, and leaves the
                                // right-button helper advised.
                                if (1 < count)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes an OnAudioPostError handler with its own helper and cookie, after running
        /// Init if no connection point is held.
        /// </summary>
        public void add_OnAudioPostError(_DMediaEvents_OnAudioPostErrorEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DMediaEvents_SinkHelper helper = new _DMediaEvents_SinkHelper();
                int pdwCookie = 0;
                // A failure here leaves the list unchanged, so the remove_ methods never see a
                // helper without a cookie.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnAudioPostErrorDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes the first helper whose OnAudioPostError delegate equals value. If the list
        /// is null or holds no such helper, the call returns without touching the COM object.
        /// </summary>
        public void remove_OnAudioPostError(_DMediaEvents_OnAudioPostErrorEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DMediaEvents_SinkHelper helper = (_DMediaEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            // The null test on the helper's field comes first, so Equals is called
                            // only on an assigned delegate.
                            if ((helper.m_OnAudioPostErrorDelegate != null) && helper.m_OnAudioPostErrorDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (1 < count)
                                {
                                    break;
                                }
                                // Reached when the list held exactly one helper before this
                                // removal, so the list is now empty.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes an OnEventTriggered handler. Like every add_ here, it appends a helper to the
        /// shared list while holding the lock on this provider.
        /// </summary>
        public void add_OnEventTriggered(_DMediaEvents_OnEventTriggeredEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DMediaEvents_SinkHelper helper = new _DMediaEvents_SinkHelper();
                int pdwCookie = 0;
                // The COM object keeps the helper from this point on, until Unadvise is called
                // with the cookie stored just below.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnEventTriggeredDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unadvises the first helper whose OnEventTriggered delegate equals value, and releases
        /// the connection point when no other helper of any event is left.
        /// </summary>
        public void remove_OnEventTriggered(_DMediaEvents_OnEventTriggeredEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DMediaEvents_SinkHelper helper = (_DMediaEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            // Equality, not reference identity, is used, so a handler re-created
                            // from the same method and target can still be removed.
                            if ((helper.m_OnEventTriggeredDelegate != null) && helper.m_OnEventTriggeredDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                // The cookie stored by add_OnEventTriggered identifies which of
                                // possibly many advised helpers to disconnect.
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (1 < count)
                                {
                                    break;
                                }
                                // After this release the provider holds no connection point, and
                                // no event reaches any helper until an add_ advises a new one.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes an OnDlgLButtonDown handler, creating the connection point and list through
        /// Init if they are not held.
        /// </summary>
        public void add_OnDlgLButtonDown(_DMediaEvents_OnDlgLButtonDownEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DMediaEvents_SinkHelper helper = new _DMediaEvents_SinkHelper();
                int pdwCookie = 0;
                // Advise is called while the lock is held, so no remove_ can release the
                // connection point in between.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnDlgLButtonDownDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first helper whose OnDlgLButtonDown delegate equals value; the lock keeps
        /// the captured count and index in step with the list.
        /// </summary>
        public void remove_OnDlgLButtonDown(_DMediaEvents_OnDlgLButtonDownEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DMediaEvents_SinkHelper helper = (_DMediaEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            // Other events' helpers fail the null test on this field and are
                            // skipped without side effects.
                            if ((helper.m_OnDlgLButtonDownDelegate != null) && helper.m_OnDlgLButtonDownDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Example: one helper in the list gives count 1, so this test is
                                // false and the release below runs.
                                if (1 < count)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes an OnDlgLButtonUp handler, with the same lazy Init and one new helper per
        /// call.
        /// </summary>
        public void add_OnDlgLButtonUp(_DMediaEvents_OnDlgLButtonUpEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DMediaEvents_SinkHelper helper = new _DMediaEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                // Only the OnDlgLButtonUp field of this helper is assigned; the remove_ methods
                // identify it by this field.
                helper.m_OnDlgLButtonUpDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes the first matching OnDlgLButtonUp helper; if nothing matches, the loop runs
        /// through all count entries and changes nothing.
        /// </summary>
        public void remove_OnDlgLButtonUp(_DMediaEvents_OnDlgLButtonUpEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DMediaEvents_SinkHelper helper = (_DMediaEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if ((helper.m_OnDlgLButtonUpDelegate != null) && helper.m_OnDlgLButtonUpDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                // Removal and Unadvise both happen under the lock, so no add_ can
                                // advise on this connection point in between.
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (1 < count)
                                {
                                    break;
                                }
                                // Releases the connection point only after the last helper has
                                // been unadvised, so no advised helper is left on a released
                                // connection point.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes an OnDlgRButtonDown handler; the helper and its cookie are kept until
        /// remove_OnDlgRButtonDown finds them.
        /// </summary>
        public void add_OnDlgRButtonDown(_DMediaEvents_OnDlgRButtonDownEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DMediaEvents_SinkHelper helper = new _DMediaEvents_SinkHelper();
                int pdwCookie = 0;
                // The cookie value is whatever the COM object returns; it is only stored and later
                // passed back to Unadvise, never interpreted here.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnDlgRButtonDownDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first helper holding an equal OnDlgRButtonDown delegate, then releases the
        /// connection point if that emptied the list.
        /// </summary>
        public void remove_OnDlgRButtonDown(_DMediaEvents_OnDlgRButtonDownEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DMediaEvents_SinkHelper helper = (_DMediaEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            // The scan starts at index 0 each call, so the oldest matching
                            // subscription goes first.
                            if ((helper.m_OnDlgRButtonDownDelegate != null) && helper.m_OnDlgRButtonDownDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (1 < count)
                                {
                                    break;
                                }
                                // With count 1 the list is empty after RemoveAt, so there is no
                                // listener left to keep the connection point for.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes an OnDlgMouseMove handler with its own helper; repeated adds create repeated
        /// helpers and cookies.
        /// </summary>
        public void add_OnDlgMouseMove(_DMediaEvents_OnDlgMouseMoveEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DMediaEvents_SinkHelper helper = new _DMediaEvents_SinkHelper();
                int pdwCookie = 0;
                // Advise uses the connection point found by Init, shared by helpers of every event
                // kind.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnDlgMouseMoveDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes one OnDlgMouseMove handler. Other events' subscriptions are unaffected
        /// unless this was the last helper, in which case the shared connection point is released.
        /// </summary>
        public void remove_OnDlgMouseMove(_DMediaEvents_OnDlgMouseMoveEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DMediaEvents_SinkHelper helper = (_DMediaEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            // The field and the argument are compared with Delegate.Equals; the
                            // first true result ends the scan.
                            if ((helper.m_OnDlgMouseMoveDelegate != null) && helper.m_OnDlgMouseMoveDelegate.Equals(value))
                            {
                                // RemoveAt shifts later helpers down one index; the loop breaks
                                // right after, so the shift does not affect it.
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (1 < count)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes an OnDlgMouseWheel handler, running Init first if m_ConnectionPoint is null.
        /// </summary>
        public void add_OnDlgMouseWheel(_DMediaEvents_OnDlgMouseWheelEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DMediaEvents_SinkHelper helper = new _DMediaEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                // The helper is already advised when this delegate is assigned, and it is added to
                // the list below.
                helper.m_OnDlgMouseWheelDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first helper with an equal OnDlgMouseWheel delegate and ends its connection
        /// with the stored cookie.
        /// </summary>
        public void remove_OnDlgMouseWheel(_DMediaEvents_OnDlgMouseWheelEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DMediaEvents_SinkHelper helper = (_DMediaEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if ((helper.m_OnDlgMouseWheelDelegate != null) && helper.m_OnDlgMouseWheelDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Example: helpers for OnDlgMouseWheel, OnLButtonDown and
                                // OnRButtonUp give count 3; removing the wheel handler leaves two
                                // advised helpers.
                                if (1 < count)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes an OnLButtonDown handler and appends its helper to the list shared with every
        /// other event.
        /// </summary>
        public void add_OnLButtonDown(_DMediaEvents_OnLButtonDownEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DMediaEvents_SinkHelper helper = new _DMediaEvents_SinkHelper();
                int pdwCookie = 0;
                // If this throws, the finally below still releases the lock, and any connection
                // point found by Init is kept for the next attempt.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnLButtonDownDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes one OnLButtonDown handler; a second call is needed to remove a second
        /// subscription of the same handler.
        /// </summary>
        public void remove_OnLButtonDown(_DMediaEvents_OnLButtonDownEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DMediaEvents_SinkHelper helper = (_DMediaEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            // Only helpers created by add_OnLButtonDown have this field assigned.
                            if ((helper.m_OnLButtonDownDelegate != null) && helper.m_OnLButtonDownDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (1 < count)
                                {
                                    break;
                                }
                                // Only the list entry that was the last subscription of any kind
                                // gets here, so the release happens once per Init.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes an OnLButtonUp handler with a fresh helper and cookie under the provider
        /// lock.
        /// </summary>
        public void add_OnLButtonUp(_DMediaEvents_OnLButtonUpEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DMediaEvents_SinkHelper helper = new _DMediaEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                // The delegate stays on the helper until remove_OnLButtonUp takes the helper out
                // of the list.
                helper.m_OnLButtonUpDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first helper whose OnLButtonUp delegate equals value; a null list or a list
        /// without such a helper makes this a no-op.
        /// </summary>
        public void remove_OnLButtonUp(_DMediaEvents_OnLButtonUpEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DMediaEvents_SinkHelper helper = (_DMediaEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if ((helper.m_OnLButtonUpDelegate != null) && helper.m_OnLButtonUpDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                // The connection is ended with the helper's own cookie, so other
                                // subscriptions of the same handler stay advised.
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (1 < count)
                                {
                                    break;
                                }
                                // After the last removal, both the connection point and the list
                                // are dropped, and the next add_ starts from Init.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes an OnRButtonDown handler, calling Init first when no connection point is
        /// held.
        /// </summary>
        public void add_OnRButtonDown(_DMediaEvents_OnRButtonDownEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DMediaEvents_SinkHelper helper = new _DMediaEvents_SinkHelper();
                int pdwCookie = 0;
                // A successful Advise is followed by storing the cookie, the delegate and the list
                // entry, in that order, all under the lock.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnRButtonDownDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unadvises and drops the first helper whose OnRButtonDown delegate equals value.
        /// </summary>
        public void remove_OnRButtonDown(_DMediaEvents_OnRButtonDownEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DMediaEvents_SinkHelper helper = (_DMediaEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            // A helper whose OnRButtonDown field is null belongs to another event
                            // and is skipped.
                            if ((helper.m_OnRButtonDownDelegate != null) && helper.m_OnRButtonDownDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // A count above 1 before removal means another helper remains, so
                                // the connection point is kept.
                                if (1 < count)
                                {
                                    break;
                                }
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes an OnRButtonUp handler; like the other add_ methods, it grows the shared list
        /// by exactly one helper when Advise succeeds.
        /// </summary>
        public void add_OnRButtonUp(_DMediaEvents_OnRButtonUpEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DMediaEvents_SinkHelper helper = new _DMediaEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                // This helper is found later through this field alone.
                helper.m_OnRButtonUpDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes the first matching OnRButtonUp helper, and releases the shared connection
        /// point when it was the only helper left.
        /// </summary>
        public void remove_OnRButtonUp(_DMediaEvents_OnRButtonUpEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            _DMediaEvents_SinkHelper helper = (_DMediaEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            // A delegate equal by target and method matches even if it is a
                            // different instance from the one passed to add_OnRButtonUp.
                            if ((helper.m_OnRButtonUpDelegate != null) && helper.m_OnRButtonUpDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (1 < count)
                                {
                                    break;
                                }
                                // Example: a single OnRButtonUp subscription gives count 1, so
                                // removing it releases the connection point and nulls both fields.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Stores the container for later lookups; no connection point is requested until the first
        /// add_ call.
        /// </summary>
        public _DMediaEvents_EventProvider(object container)
        {
            // The cast throws InvalidCastException when the object does not implement
            // IConnectionPointContainer; for a COM object, the runtime answers it by querying the
            // object for that interface.
            this.m_ConnectionPointContainer = (IConnectionPointContainer)container;
        }

        /// <summary>
        /// Runs Finalize on this object at once, then tells the garbage collector not to finalize
        /// it again. Unlike add_ and remove_, it takes no lock.
        /// </summary>
        public void Dispose()
        {
            this.Finalize();
            // SuppressFinalize comes after the explicit call, so the garbage collector does not
            // run the finalizer a second time for this object.
            GC.SuppressFinalize(this);
        }
    }
}
