/*
 * Argument object built by OnRButtonDown, keeping its x and y exactly as passed.
 */
using System.Windows.Forms;
using System.Security.Permissions;
 
namespace AxMEDIALib {
	/// <summary>Event arguments for the event.</summary>
	public class _DMediaEvents_OnRButtonDownEvent {
		
		public int x;
		
		public int y;
		
		public _DMediaEvents_OnRButtonDownEvent(int x, int y) {
			this.x = x;
			this.y = y;
		}
	}
}
