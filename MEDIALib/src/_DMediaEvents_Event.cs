/*
 * Declares the fifteen events a Media control object raises as ordinary .NET events. Because the
 * Media coclass interface inherits this interface, subscribers attach handlers directly on a Media
 * reference. FHidden hides the interface from type-library browsers, and ComVisible(false) keeps
 * it from being exposed back to COM.
 */
using System.Runtime.InteropServices;

namespace MEDIALib
{
    /// <summary>
    /// .NET event view of the _DMediaEvents source interface. The runtime routes each add and
    /// remove to _DMediaEvents_EventProvider, which advises one sink helper per subscription.
    /// </summary>
    [ComEventInterface(typeof(_DMediaEvents), typeof(_DMediaEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface _DMediaEvents_Event
    {
        /// <summary>
        /// Each event has its own delegate type, so a handler must match that event's signature.
        /// The provider implements every one of these events explicitly, and each add and remove
        /// goes on to the provider's add_ or remove_ method for the same event name.
        /// </summary>
        event _DMediaEvents_OnMDTriggeredEventHandler OnMDTriggered;
        event _DMediaEvents_OnReqFSOffEventHandler OnReqFSOff;
        event _DMediaEvents_OnAVIConverterStopEventHandler OnAVIConverterStop;
        event _DMediaEvents_OnLButtonDblClkEventHandler OnLButtonDblClk;
        event _DMediaEvents_OnAudioPostErrorEventHandler OnAudioPostError;
        event _DMediaEvents_OnEventTriggeredEventHandler OnEventTriggered;
        event _DMediaEvents_OnDlgLButtonDownEventHandler OnDlgLButtonDown;
        event _DMediaEvents_OnDlgLButtonUpEventHandler OnDlgLButtonUp;
        event _DMediaEvents_OnDlgRButtonDownEventHandler OnDlgRButtonDown;
        event _DMediaEvents_OnDlgMouseMoveEventHandler OnDlgMouseMove;
        event _DMediaEvents_OnDlgMouseWheelEventHandler OnDlgMouseWheel;
        event _DMediaEvents_OnLButtonDownEventHandler OnLButtonDown;
        event _DMediaEvents_OnLButtonUpEventHandler OnLButtonUp;
        event _DMediaEvents_OnRButtonDownEventHandler OnRButtonDown;
        event _DMediaEvents_OnRButtonUpEventHandler OnRButtonUp;
    }
}
