using System.Runtime.InteropServices;

namespace DVRControlXLib
{
	/// <summary>
	/// .NET event view of _DDVRControlXEvents. The runtime hands subscriptions to
	/// _DDVRControlXEvents_EventProvider, which advises sink helpers on the connection point.
	/// </summary>
	[ComEventInterface(typeof(_DDVRControlXEvents), typeof(_DDVRControlXEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
	public interface _DDVRControlXEvents_Event
	{
	}
}
