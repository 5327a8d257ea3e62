/*
 * Carries two integer coordinates as public mutable fields, filled by the constructor for the
 * OnLButtonDblClk callback.
 */
using System.Windows.Forms;
using System.Security.Permissions;
 
namespace AxMEDIALib {
	/// <summary>Event arguments for the event.</summary>
	public class _DMediaEvents_OnLButtonDblClkEvent {
		
		public int x;
		
		public int y;
		
		public _DMediaEvents_OnLButtonDblClkEvent(int x, int y) {
			this.x = x;
			this.y = y;
		}
	}
}
