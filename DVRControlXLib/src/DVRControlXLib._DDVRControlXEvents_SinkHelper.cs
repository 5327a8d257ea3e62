/*
 * Sink object for the control's event interface, storing a connection cookie that construction
 * sets to zero.
 */
using System.Runtime.InteropServices;

namespace DVRControlXLib
{
	[TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
	public sealed class _DDVRControlXEvents_SinkHelper : _DDVRControlXEvents
	{
		public int m_dwCookie;

		internal _DDVRControlXEvents_SinkHelper()
		{
			m_dwCookie = 0;
		}
	}
}
