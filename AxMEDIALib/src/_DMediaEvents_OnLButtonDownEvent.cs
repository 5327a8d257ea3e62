/*
 * Holds the x and y values the OnLButtonDown callback receives, stored unchanged as public fields.
 */
using System.Windows.Forms;
using System.Security.Permissions;
 
namespace AxMEDIALib {
	/// <summary>Event arguments for the event.</summary>
	public class _DMediaEvents_OnLButtonDownEvent {
		
		public int x;
		
		public int y;
		
		public _DMediaEvents_OnLButtonDownEvent(int x, int y) {
			this.x = x;
			this.y = y;
		}
	}
}
