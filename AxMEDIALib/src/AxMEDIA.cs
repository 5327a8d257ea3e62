namespace AxMEDIALib
{
    /// <summary>
    /// <para>Arguments for OnMDTriggered event.</para>
    /// </summary> 
    public class _DMediaEvents_OnMDTriggeredEvent
    {        
        /// <summary>
        /// <para>Camera ID.</para>
        /// </summary> 
        public int lCameraID;
        
        /// <summary>
        /// <para>Channel ID.</para>
        /// </summary> 
        public int lChannelID;
        
        /// <summary>
        /// <para>Initializes a new instance of the _DMediaEvents_OnMDTriggeredEvent class.</para>
        /// </summary>
        /// <param name="lCameraID">Camera ID.</param>
        /// <param name="lChannelID">Channel ID.</param>
        public _DMediaEvents_OnMDTriggeredEvent(int lCameraID, int lChannelID)
        {
            // The fields are public and writable, so a handler can change them after construction.
            // Any later handler sharing the same instance sees the change.
            this.lCameraID = lCameraID;
            // The channel id is kept apart from the camera id. Both are stored without validation.
            this.lChannelID = lChannelID;
        }
    }
    
    /// <summary>
    /// <para>Arguments for OnReqFSOff event.</para>
    /// </summary> 
    public class _DMediaEvents_OnReqFSOffEvent
    {        
        /// <summary>
        /// <para>The code.</para>
        /// </summary> 
        public int lReqFSOff;
        
        /// <summary>
        /// <para>Initializes a new instance of the _DMediaEvents_OnReqFSOffEvent class.</para>
        /// </summary>
        /// <param name="lReqFSOff">The code.</param>
        public _DMediaEvents_OnReqFSOffEvent(int lReqFSOff)
        {
            // A single int code is stored unchanged. This class gives no meaning to particular
            // values.
            this.lReqFSOff = lReqFSOff;
        }
    }
    
    /// <summary>
    /// <para>Arguments for OnAVIConverterStop event.</para>
    /// </summary> 
    public class _DMediaEvents_OnAVIConverterStopEvent
    {        
        /// <summary>
        /// <para>Stop reason code.</para>
        /// </summary> 
        public int lStopCode;
        
        /// <summary>
        /// <para>Timestamp.</para>
        /// </summary> 
        public int lTimestamp;
        
        /// <summary>
        /// <para>Initializes a new instance of the _DMediaEvents_OnAVIConverterStopEvent class.</para>
        /// </summary>
        /// <param name="lStopCode">Stop reason code.</param>
        /// <param name="lTimestamp">Timestamp.</param>
        public _DMediaEvents_OnAVIConverterStopEvent(int lStopCode, int lTimestamp)
        {
            // The stop code and timestamp are kept as raw ints. No unit or epoch is applied, so
            // any conversion belongs to the reader.
            this.lStopCode = lStopCode;
            this.lTimestamp = lTimestamp;
        }
    }
    
    /// <summary>
    /// <para>Arguments for OnAudioPostError event.</para>
    /// </summary> 
    public class _DMediaEvents_OnAudioPostErrorEvent
    {        
        /// <summary>
        /// <para>Error code.</para>
        /// </summary> 
        public int lErrorCode;
        
        /// <summary>
        /// <para>Initializes a new instance of the _DMediaEvents_OnAudioPostErrorEvent class.</para>
        /// </summary>
        /// <param name="lErrorCode">Error code.</param>
        public _DMediaEvents_OnAudioPostErrorEvent(int lErrorCode)
        {
            // The error code is passed through unchanged. Zero is stored like any other value.
            this.lErrorCode = lErrorCode;
        }
    }
    
    /// <summary>
    /// <para>Arguments for OnEventTriggered event.</para>
    /// </summary> 
    public class _DMediaEvents_OnEventTriggeredEvent
    {        
        /// <summary>
        /// <para>Event time.</para>
        /// </summary> 
        public int lEventTime;
        
        /// <summary>
        /// <para>Event ID.</para>
        /// </summary> 
        public int lEventID;
        
        /// <summary>
        /// <para>Action ID.</para>
        /// </summary> 
        public int lActionID;
        
        /// <summary>
        /// <para>Action Channel No.</para>
        /// </summary> 
        public int lActionChannelNo;
        
        /// <summary>
        /// <para>Action Trigger ID.</para>
        /// </summary> 
        public int lActionTriggerID;
        
        /// <summary>
        /// <para>Channel number.</para>
        /// </summary> 
        public int lChannelNo;
        
        /// <summary>
        /// <para>Trigger ID.</para>
        /// </summary> 
        public int lTriggerID;
        
        /// <summary>
        /// <para>Initializes a new instance of the _DMediaEvents_OnEventTriggeredEvent class.</para>
        /// </summary>
        /// <param name="lEventTime">Event time.</param>
        /// <param name="lEventID">Event ID.</param>
        /// <param name="lActionID">Action ID.</param>
        /// <param name="lActionChannelNo">Action Channel No.</param>
        /// <param name="lActionTriggerID">Action Trigger ID.</param>
        /// <param name="lChannelNo">Channel number.</param>
        /// <param name="lTriggerID">Trigger ID.</param>
        public _DMediaEvents_OnEventTriggeredEvent(int lEventTime, int lEventID, int lActionID, int lActionChannelNo, int lActionTriggerID, int lChannelNo, int lTriggerID)
        {
            // The seven ints are assigned in the same order as the constructor parameters. Since
            // every parameter has the same type, a positional call with two ids swapped still
            // compiles and goes unnoticed. Named arguments avoid this.
            this.lEventTime = lEventTime;
            // Event, action and trigger ids are copied as-is. Zero or duplicate values are not
            // rejected here.
            this.lEventID = lEventID;
            this.lActionID = lActionID;
            this.lActionChannelNo = lActionChannelNo;
            // The action pair and the plain pair hold separate channel and trigger values. Nothing
            // here links or compares them.
            this.lActionTriggerID = lActionTriggerID;
            this.lChannelNo = lChannelNo;
            this.lTriggerID = lTriggerID;
        }
    }
    
    /// <summary>
    /// <para>Arguments for OnDlgLButtonDown event.</para>
    /// </summary> 
    public class _DMediaEvents_OnDlgLButtonDownEvent
    {        
        /// <summary>
        /// <para>X coordinate.</para>
        /// </summary> 
        public int x;
        
        /// <summary>
        /// <para>Y coordinate.</para>
        /// </summary> 
        public int y;
        
        /// <summary>
        /// <para>Display ID.</para>
        /// </summary> 
        public int lDisplayID;
        
        /// <summary>
        /// <para>Initializes a new instance of the _DMediaEvents_OnDlgLButtonDownEvent class.</para>
        /// </summary>
        /// <param name="x">X coordinate.</param>
        /// <param name="y">Y coordinate.</param>
        /// <param name="lDisplayID">Display ID.</param>
        public _DMediaEvents_OnDlgLButtonDownEvent(int x, int y, int lDisplayID)
        {
            // Left-button-down, left-button-up, right-button-down and mouse-move all share this x,
            // y, display-id layout and order. Keep them aligned when editing one of them.
            this.x = x;
            this.y = y;
            // The display id tells handlers which display the point belongs to. The x and y values
            // are not tied to any display here.
            this.lDisplayID = lDisplayID;
        }
    }
    
    /// <summary>
    /// <para>Arguments for OnDlgLButtonUp event.</para>
    /// </summary> 
    public class _DMediaEvents_OnDlgLButtonUpEvent
    {        
        /// <summary>
        /// <para>X coordinate.</para>
        /// </summary> 
        public int x;
        
        /// <summary>
        /// <para>Y coordinate.</para>
        /// </summary> 
        public int y;
        
        /// <summary>
        /// <para>Display ID.</para>
        /// </summary> 
        public int lDisplayID;
        
        /// <summary>
        /// <para>Initializes a new instance of the _DMediaEvents_OnDlgLButtonUpEvent class.</para>
        /// </summary>
        /// <param name="x">X coordinate.</param>
        /// <param name="y">Y coordinate.</param>
        /// <param name="lDisplayID">Display ID.</param>
        public _DMediaEvents_OnDlgLButtonUpEvent(int x, int y, int lDisplayID)
        {
            // This has the same layout as the button-down holder. Only the class type tells a
            // handler which button action occurred.
            this.x = x;
            this.y = y;
            this.lDisplayID = lDisplayID;
        }
    }
    
    /// <summary>
    /// <para>Arguments for OnDlgRButtonDown event.</para>
    /// </summary> 
    public class _DMediaEvents_OnDlgRButtonDownEvent
    {        
        /// <summary>
        /// <para>X coordinate.</para>
        /// </summary> 
        public int x;
        
        /// <summary>
        /// <para>Y coordinate.</para>
        /// </summary> 
        public int y;
        
        /// <summary>
        /// <para>Display ID.</para>
        /// </summary> 
        public int lDisplayID;
        
        /// <summary>
        /// <para>Initializes a new instance of the _DMediaEvents_OnDlgRButtonDownEvent class.</para>
        /// </summary>
        /// <param name="x">X coordinate.</param>
        /// <param name="y">Y coordinate.</param>
        /// <param name="lDisplayID">Display ID.</param>
        public _DMediaEvents_OnDlgRButtonDownEvent(int x, int y, int lDisplayID)
        {
            // The right-button holder stores the same three values in the same order as the
            // left-button ones.
            this.x = x;
            this.y = y;
            this.lDisplayID = lDisplayID;
        }
    }
    
    /// <summary>
    /// <para>Arguments for OnDlgMouseMove event.</para>
    /// </summary> 
    public class _DMediaEvents_OnDlgMouseMoveEvent
    {        
        /// <summary>
        /// <para>X coordinate.</para>
        /// </summary> 
        public int x;
        
        /// <summary>
        /// <para>Y coordinate.</para>
        /// </summary> 
        public int y;
        
        /// <summary>
        /// <para>Display ID.</para>
        /// </summary> 
        public int lDisplayID;
        
        /// <summary>
        /// <para>Initializes a new instance of the _DMediaEvents_OnDlgMouseMoveEvent class.</para>
        /// </summary>
        /// <param name="x">X coordinate.</param>
        /// <param name="y">Y coordinate.</param>
        /// <param name="lDisplayID">Display ID.</param>
        public _DMediaEvents_OnDlgMouseMoveEvent(int x, int y, int lDisplayID)
        {
            // Move events store the same three values, and a new instance is built for each move.
            this.x = x;
            this.y = y;
            this.lDisplayID = lDisplayID;
        }
    }
    
    /// <summary>
    /// <para>Arguments for OnDlgMouseWheel event.</para>
    /// </summary> 
    public class _DMediaEvents_OnDlgMouseWheelEvent
    {        
        /// <summary>
        /// <para>Wheel delta.</para>
        /// </summary> 
        public int zDelta;
        
        /// <summary>
        /// <para>X coordinate.</para>
        /// </summary> 
        public int x;
        
        /// <summary>
        /// <para>Y coordinate.</para>
        /// </summary> 
        public int y;
        
        /// <summary>
        /// <para>Display ID.</para>
        /// </summary> 
        public int lDisplayID;
        
        /// <summary>
        /// <para>Initializes a new instance of the _DMediaEvents_OnDlgMouseWheelEvent class.</para>
        /// </summary>
        /// <param name="zDelta">Wheel delta.</param>
        /// <param name="x">X coordinate.</param>
        /// <param name="y">Y coordinate.</param>
        /// <param name="lDisplayID">Display ID.</param>
        public _DMediaEvents_OnDlgMouseWheelEvent(int zDelta, int x, int y, int lDisplayID)
        {
            // The wheel delta comes first in the parameter list, ahead of x and y, unlike the
            // click and move classes where the coordinates lead. Callers passing arguments by
            // position must keep this order, or the delta and the X coordinate swap silently,
            // because all four are int.
            this.zDelta = zDelta;
            // The coordinates are stored exactly as given, with no range check or conversion, so
            // negative or out-of-window values reach handlers unchanged.
            this.x = x;
            this.y = y;
            this.lDisplayID = lDisplayID;
        }
    }
    /// <summary>
    /// Every handler delegate takes the sender first and the matching argument holder second. A
    /// method subscribed to one event must take that exact argument class, since the holders do not
    /// share a base type beyond object.
    /// </summary>
    public delegate void _DMediaEvents_OnMDTriggeredEventHandler(object sender, _DMediaEvents_OnMDTriggeredEvent e);
    
    /// <summary>
    /// The argument carries only the single int code.
    /// </summary>
    public delegate void _DMediaEvents_OnReqFSOffEventHandler(object sender, _DMediaEvents_OnReqFSOffEvent e);
    
    /// <summary>
    /// Handlers receive the stop code and timestamp together in one object.
    /// </summary>
    public delegate void _DMediaEvents_OnAVIConverterStopEventHandler(object sender, _DMediaEvents_OnAVIConverterStopEvent e);
    
    /// <summary>
    /// The error code is the only value supplied to this handler.
    /// </summary>
    public delegate void _DMediaEvents_OnAudioPostErrorEventHandler(object sender, _DMediaEvents_OnAudioPostErrorEvent e);
    
    /// <summary>
    /// Handlers get all seven ids at once through the argument object.
    /// </summary>
    public delegate void _DMediaEvents_OnEventTriggeredEventHandler(object sender, _DMediaEvents_OnEventTriggeredEvent e);
    
    /// <summary>
    /// The coordinates arrive through the argument object rather than as separate parameters.
    /// </summary>
    public delegate void _DMediaEvents_OnDlgLButtonDownEventHandler(object sender, _DMediaEvents_OnDlgLButtonDownEvent e);
    
    public delegate void _DMediaEvents_OnDlgLButtonUpEventHandler(object sender, _DMediaEvents_OnDlgLButtonUpEvent e);
    
    public delegate void _DMediaEvents_OnDlgRButtonDownEventHandler(object sender, _DMediaEvents_OnDlgRButtonDownEvent e);
    
    public delegate void _DMediaEvents_OnDlgMouseMoveEventHandler(object sender, _DMediaEvents_OnDlgMouseMoveEvent e);
    
    /// <summary>
    /// Handlers read the wheel delta and the position from the same object.
    /// </summary>
    public delegate void _DMediaEvents_OnDlgMouseWheelEventHandler(object sender, _DMediaEvents_OnDlgMouseWheelEvent e);
    
    /// <summary>
    /// This follows the same sender-plus-argument shape as the delegates above.
    /// </summary>
    public delegate void _DMediaEvents_OnLButtonDblClkEventHandler(object sender, _DMediaEvents_OnLButtonDblClkEvent e);
    
    public delegate void _DMediaEvents_OnLButtonDownEventHandler(object sender, _DMediaEvents_OnLButtonDownEvent e);
    
    public delegate void _DMediaEvents_OnLButtonUpEventHandler(object sender, _DMediaEvents_OnLButtonUpEvent e);
    
    public delegate void _DMediaEvents_OnRButtonDownEventHandler(object sender, _DMediaEvents_OnRButtonDownEvent e);
    
    public delegate void _DMediaEvents_OnRButtonUpEventHandler(object sender, _DMediaEvents_OnRButtonUpEvent e);
}
