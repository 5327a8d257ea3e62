/*
 * Packs the x and y given to OnRButtonUp into public fields; nothing is checked or converted.
 */
using System.Windows.Forms;
using System.Security.Permissions;
 
namespace AxMEDIALib {
	/// <summary>Event arguments for the event.</summary>
	public class _DMediaEvents_OnRButtonUpEvent {
		
		public int x;
		
		public int y;
		
		public _DMediaEvents_OnRButtonUpEvent(int x, int y) {
			this.x = x;
			this.y = y;
		}
	}
}
