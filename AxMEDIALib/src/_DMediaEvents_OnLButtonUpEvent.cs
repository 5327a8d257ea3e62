/*
 * Wraps the two int arguments of OnLButtonUp so handlers can read them as public fields.
 */
using System.Windows.Forms;
using System.Security.Permissions;
 
namespace AxMEDIALib {
	/// <summary>Event arguments for the event.</summary>
	public class _DMediaEvents_OnLButtonUpEvent {
		
		public int x;
		
		public int y;
		
		public _DMediaEvents_OnLButtonUpEvent(int x, int y) {
			this.x = x;
			this.y = y;
		}
	}
}
