using System.Runtime.InteropServices;

namespace DVRControlXLib
{
	/// <summary>
	/// Coclass interface: the type the control is used through. It carries the GUID of the default
	/// interface _DDVRControlX, and CoClass names the class that "new DVRControlX()" creates.
	/// </summary>
	[ComImport, Guid("31A69E87-815A-4BCC-95DE-CF5C6263EBFE"), CoClass(typeof(DVRControlXClass))]
	public interface DVRControlX : _DDVRControlX, _DDVRControlXEvents_Event
	{
	}
}
