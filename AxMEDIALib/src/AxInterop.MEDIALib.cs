/*
 * Receives callbacks from the MEDIALib COM control through the _DMediaEvents interface and
 * forwards each one to the owning AxMedia. Every callback follows the same path: its integer
 * arguments are packed, in the order received, into the matching _DMediaEvents_*Event object,
 * which is then passed with the parent to that parent's RaiseOnOn method. The only shared state is
 * the parent reference set at construction. ClassInterfaceType.None means COM sees only the
 * implemented event interface, not a generated class interface.
 */
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Security.Permissions; 

namespace AxMEDIALib
{
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    
    
    /// <summary>Handles events from the control.</summary>
	[ClassInterface(ClassInterfaceType.None)]
	public class AxMediaEventMulticaster : MEDIALib._DMediaEvents
	{
		
		/// <summary>
		/// The owning control that receives every forwarded event; it is also passed as the sender,
		/// so handlers see the control rather than this forwarder.
		/// </summary>
		private AxMedia parent;
		
		/// <summary>
		/// Stores the reference without a null check; every callback dereferences it, so parent
		/// must be non-null before any event arrives.
		/// </summary>
		public AxMediaEventMulticaster(AxMedia parent)
		{
			this.parent = parent;
		}
		
		/// <summary>
		/// Camera and channel IDs are copied in the order received; no validation or range check
		/// happens here.
		/// </summary>
		public virtual void OnMDTriggered(int lCameraID, int lChannelID)
		{
			_DMediaEvents_OnMDTriggeredEvent e = new _DMediaEvents_OnMDTriggeredEvent(lCameraID, lChannelID);
			this.parent.RaiseOnOnMDTriggered(parent, e);
		}
		
		public virtual void OnReqFSOff(int lReqFSOff)
		{
			_DMediaEvents_OnReqFSOffEvent e = new _DMediaEvents_OnReqFSOffEvent(lReqFSOff);
			this.parent.RaiseOnOnReqFSOff(parent, e);
		}
		
		/// <summary>
		/// Stop code and timestamp pass through unchanged; their meaning is left to the control and
		/// the handlers.
		/// </summary>
		public virtual void OnAVIConverterStop(int lStopCode, int lTimestamp)
		{
			_DMediaEvents_OnAVIConverterStopEvent e = new _DMediaEvents_OnAVIConverterStopEvent(lStopCode, lTimestamp);
			this.parent.RaiseOnOnAVIConverterStop(parent, e);
		}
		
		public virtual void OnLButtonDblClk(int x, int y)
		{
			_DMediaEvents_OnLButtonDblClkEvent e = new _DMediaEvents_OnLButtonDblClkEvent(x, y);
			this.parent.RaiseOnOnLButtonDblClk(parent, e);
		}
		
		public virtual void OnAudioPostError(int lErrorCode)
		{
			_DMediaEvents_OnAudioPostErrorEvent e = new _DMediaEvents_OnAudioPostErrorEvent(lErrorCode);
			this.parent.RaiseOnOnAudioPostError(parent, e);
		}
		
		/// <summary>
		/// Seven values of the same int type are passed by position, so the argument class
		/// constructor must keep this exact order or fields would be swapped without a compile
		/// error.
		/// </summary>
		public virtual void OnEventTriggered(int lEventTime, int lEventID, int lActionID, int lActionChannelNo, int lActionTriggerID, int lChannelNo, int lTriggerID)
		{
			_DMediaEvents_OnEventTriggeredEvent e = new _DMediaEvents_OnEventTriggeredEvent(lEventTime, lEventID, lActionID, lActionChannelNo, lActionTriggerID, lChannelNo, lTriggerID);
			this.parent.RaiseOnOnEventTriggered(parent, e);
		}
		
		public virtual void OnDlgLButtonDown(int x, int y, int lDisplayID)
		{
			_DMediaEvents_OnDlgLButtonDownEvent e = new _DMediaEvents_OnDlgLButtonDownEvent(x, y, lDisplayID);
			this.parent.RaiseOnOnDlgLButtonDown(parent, e);
		}
		
		public virtual void OnDlgLButtonUp(int x, int y, int lDisplayID)
		{
			_DMediaEvents_OnDlgLButtonUpEvent e = new _DMediaEvents_OnDlgLButtonUpEvent(x, y, lDisplayID);
			this.parent.RaiseOnOnDlgLButtonUp(parent, e);
		}
		
		public virtual void OnDlgRButtonDown(int x, int y, int lDisplayID)
		{
			_DMediaEvents_OnDlgRButtonDownEvent e = new _DMediaEvents_OnDlgRButtonDownEvent(x, y, lDisplayID);
			this.parent.RaiseOnOnDlgRButtonDown(parent, e);
		}
		
		public virtual void OnDlgMouseMove(int x, int y, int lDisplayID)
		{
			_DMediaEvents_OnDlgMouseMoveEvent e = new _DMediaEvents_OnDlgMouseMoveEvent(x, y, lDisplayID);
			this.parent.RaiseOnOnDlgMouseMove(parent, e);
		}
		
		/// <summary>
		/// zDelta comes first, ahead of the coordinates, unlike the other Dlg callbacks where x and
		/// y lead.
		/// </summary>
		public virtual void OnDlgMouseWheel(int zDelta, int x, int y, int lDisplayID)
		{
			_DMediaEvents_OnDlgMouseWheelEvent e = new _DMediaEvents_OnDlgMouseWheelEvent(zDelta, x, y, lDisplayID);
			this.parent.RaiseOnOnDlgMouseWheel(parent, e);
		}
		
		public virtual void OnLButtonDown(int x, int y)
		{
			_DMediaEvents_OnLButtonDownEvent e = new _DMediaEvents_OnLButtonDownEvent(x, y);
			this.parent.RaiseOnOnLButtonDown(parent, e);
		}
		
		public virtual void OnLButtonUp(int x, int y)
		{
			_DMediaEvents_OnLButtonUpEvent e = new _DMediaEvents_OnLButtonUpEvent(x, y);
			this.parent.RaiseOnOnLButtonUp(parent, e);
		}
		
		public virtual void OnRButtonDown(int x, int y)
		{
			_DMediaEvents_OnRButtonDownEvent e = new _DMediaEvents_OnRButtonDownEvent(x, y);
			this.parent.RaiseOnOnRButtonDown(parent, e);
		}
		
		public virtual void OnRButtonUp(int x, int y)
		{
			_DMediaEvents_OnRButtonUpEvent e = new _DMediaEvents_OnRButtonUpEvent(x, y);
			this.parent.RaiseOnOnRButtonUp(parent, e);
		}
	}
}
