using System.Runtime.InteropServices;

namespace DVRControlXLib
{
	/// <summary>
	/// Event source interface of the control. Its GUID is the one the event provider looks up in
	/// Init. The control declares no events on it, so the sink helper and the AxHost multicaster
	/// that implement it have nothing to forward.
	/// </summary>
	[ComImport, Guid("E5B1474B-9116-47AF-8F4C-31876C84F484"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _DDVRControlXEvents
	{
	}
}
