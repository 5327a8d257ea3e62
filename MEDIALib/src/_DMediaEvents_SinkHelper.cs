/*
 * Receives calls through the _DMediaEvents interface and forwards each one, with its integer
 * arguments unchanged, to a matching delegate held in a public field. Every handler method checks
 * its field for null first, so an event with no delegate assigned is dropped without error. The
 * delegate fields start null from the constructor and are assigned from outside the class, since
 * the constructor is internal and the fields are public. Nothing in this class subscribes or
 * unsubscribes, and the integer cookie field is only zeroed here and never read by any of its
 * methods.
 */
namespace MEDIALib
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// FHidden flags the type as hidden in a type library, and ClassInterfaceType.None stops a
    /// class interface from being generated, so COM callers reach instances only through
    /// _DMediaEvents.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class _DMediaEvents_SinkHelper : _DMediaEvents
    {
        /// <summary>
        /// There is one delegate field per event method, and each field is invoked only by the
        /// method with the matching name; a null field means that event is ignored.
        /// </summary>
        public _DMediaEvents_OnMDTriggeredEventHandler m_OnMDTriggeredDelegate;
        public _DMediaEvents_OnReqFSOffEventHandler m_OnReqFSOffDelegate;
        public _DMediaEvents_OnAVIConverterStopEventHandler m_OnAVIConverterStopDelegate;
        public _DMediaEvents_OnLButtonDblClkEventHandler m_OnLButtonDblClkDelegate;
        public _DMediaEvents_OnAudioPostErrorEventHandler m_OnAudioPostErrorDelegate;
        public _DMediaEvents_OnEventTriggeredEventHandler m_OnEventTriggeredDelegate;
        public _DMediaEvents_OnDlgLButtonDownEventHandler m_OnDlgLButtonDownDelegate;
        public _DMediaEvents_OnDlgLButtonUpEventHandler m_OnDlgLButtonUpDelegate;
        public _DMediaEvents_OnDlgRButtonDownEventHandler m_OnDlgRButtonDownDelegate;
        public _DMediaEvents_OnDlgMouseMoveEventHandler m_OnDlgMouseMoveDelegate;
        public _DMediaEvents_OnDlgMouseWheelEventHandler m_OnDlgMouseWheelDelegate;
        public _DMediaEvents_OnLButtonDownEventHandler m_OnLButtonDownDelegate;
        public _DMediaEvents_OnLButtonUpEventHandler m_OnLButtonUpDelegate;
        public _DMediaEvents_OnRButtonDownEventHandler m_OnRButtonDownDelegate;
        public _DMediaEvents_OnRButtonUpEventHandler m_OnRButtonUpDelegate;
        /// <summary>
        /// Starts at 0 from the constructor; no member of this class reads or changes it
        /// afterwards.
        /// </summary>
        public int m_dwCookie;

        public void OnMDTriggered(int a, int b)
        {
            // A null field returns without doing anything; otherwise the delegate runs
            // synchronously on the caller's thread, and any exception it throws propagates out of
            // this method to whoever raised the event.
            if (this.m_OnMDTriggeredDelegate != null)
            {
                this.m_OnMDTriggeredDelegate(a, b);
            }
        }

        public void OnReqFSOff(int a)
        {
            if (this.m_OnReqFSOffDelegate != null)
            {
                this.m_OnReqFSOffDelegate(a);
            }
        }

        public void OnAVIConverterStop(int a, int b)
        {
            if (this.m_OnAVIConverterStopDelegate != null)
            {
                this.m_OnAVIConverterStopDelegate(a, b);
            }
        }

        public void OnLButtonDblClk(int a, int b)
        {
            if (this.m_OnLButtonDblClkDelegate != null)
            {
                this.m_OnLButtonDblClkDelegate(a, b);
            }
        }

        public void OnAudioPostError(int a)
        {
            if (this.m_OnAudioPostErrorDelegate != null)
            {
                this.m_OnAudioPostErrorDelegate(a);
            }
        }

        /// <summary>
        /// The seven arguments are passed through in the same order; this class does not interpret,
        /// validate or reorder any of them.
        /// </summary>
        public void OnEventTriggered(int a, int b, int c, int d, int e, int f, int g)
        {
            if (this.m_OnEventTriggeredDelegate != null)
            {
                this.m_OnEventTriggeredDelegate(a, b, c, d, e, f, g);
            }
        }

        public void OnDlgLButtonDown(int a, int b, int c)
        {
            if (this.m_OnDlgLButtonDownDelegate != null)
            {
                this.m_OnDlgLButtonDownDelegate(a, b, c);
            }
        }

        public void OnDlgLButtonUp(int a, int b, int c)
        {
            if (this.m_OnDlgLButtonUpDelegate != null)
            {
                this.m_OnDlgLButtonUpDelegate(a, b, c);
            }
        }

        public void OnDlgRButtonDown(int a, int b, int c)
        {
            if (this.m_OnDlgRButtonDownDelegate != null)
            {
                this.m_OnDlgRButtonDownDelegate(a, b, c);
            }
        }

        public void OnDlgMouseMove(int a, int b, int c)
        {
            if (this.m_OnDlgMouseMoveDelegate != null)
            {
                this.m_OnDlgMouseMoveDelegate(a, b, c);
            }
        }

        /// <summary>
        /// Same forwarding pattern with four arguments; if several handlers were combined into the
        /// field, each target runs in turn, in invocation-list order.
        /// </summary>
        public void OnDlgMouseWheel(int a, int b, int c, int d)
        {
            if (this.m_OnDlgMouseWheelDelegate != null)
            {
                this.m_OnDlgMouseWheelDelegate(a, b, c, d);
            }
        }

        public void OnLButtonDown(int a, int b)
        {
            if (this.m_OnLButtonDownDelegate != null)
            {
                this.m_OnLButtonDownDelegate(a, b);
            }
        }

        public void OnLButtonUp(int a, int b)
        {
            if (this.m_OnLButtonUpDelegate != null)
            {
                this.m_OnLButtonUpDelegate(a, b);
            }
        }

        public void OnRButtonDown(int a, int b)
        {
            if (this.m_OnRButtonDownDelegate != null)
            {
                this.m_OnRButtonDownDelegate(a, b);
            }
        }

        public void OnRButtonUp(int a, int b)
        {
            if (this.m_OnRButtonUpDelegate != null)
            {
                this.m_OnRButtonUpDelegate(a, b);
            }
        }

        /// <summary>
        /// Internal, so only code in this assembly can create the helper, though any code can then
        /// set its public fields.
        /// </summary>
        internal _DMediaEvents_SinkHelper()
        {
            // Fields are set explicitly to the defaults the runtime already gives them, leaving
            // every event unhandled and the cookie at 0 until something assigns them.
            this.m_dwCookie = 0;
            this.m_OnMDTriggeredDelegate = null;
            this.m_OnReqFSOffDelegate = null;
            this.m_OnAVIConverterStopDelegate = null;
            this.m_OnLButtonDblClkDelegate = null;
            this.m_OnAudioPostErrorDelegate = null;
            this.m_OnEventTriggeredDelegate = null;
            this.m_OnDlgLButtonDownDelegate = null;
            this.m_OnDlgLButtonUpDelegate = null;
            this.m_OnDlgRButtonDownDelegate = null;
            this.m_OnDlgMouseMoveDelegate = null;
            this.m_OnDlgMouseWheelDelegate = null;
            this.m_OnLButtonDownDelegate = null;
            this.m_OnLButtonUpDelegate = null;
            this.m_OnRButtonDownDelegate = null;
            this.m_OnRButtonUpDelegate = null;
        }
    }
}
