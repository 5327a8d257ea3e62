/*
 * Declares the outgoing dispatch interface through which the control reports to its host.
 * MediaClass names it as its source interface, so the control's calls on it are turned into
 * MediaClass events. Its DispIds 1 to 15 are numbered separately from _DMedia's because they
 * belong to a different interface. The control uses them to pick the callback, so they must match
 * its event interface. Every method returns void and takes only ints.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MEDIALib
{
    /// <summary>
    /// This interface id identifies the control's connection point for events, so it must match the
    /// control's event interface exactly.
    /// </summary>
    [Guid("678EBFF0-A604-4ED5-8C98-376ABB9BD888")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [ComImport]
    public interface _DMediaEvents
    {
        /// <summary>
        /// Each callback's parameter list is copied by the delegate and MediaClass event of the
        /// same name. Changing one means changing all three.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1)]
        void OnMDTriggered(int lCameraID, int lChannelID);
        [DispId(2)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void OnReqFSOff(int lReqFSOff);
        [DispId(3)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void OnAVIConverterStop(int lStopCode, int lTimestamp);
        [DispId(4)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void OnLButtonDblClk(int x, int y);
        [DispId(5)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void OnAudioPostError(int lErrorCode);
        /// <summary>
        /// Seven ints in a fixed order, with the event time first; the delegate repeats the same
        /// order.
        /// </summary>
        [DispId(6)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void OnEventTriggered(int lEventTime, int lEventID, int lActionID, int lActionChannelNo, int lActionTriggerID, int lChannelNo, int lTriggerID);
        /// <summary>
        /// The OnDlg callbacks from here through OnDlgMouseWheel end with a display id after the
        /// coordinates.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(7)]
        void OnDlgLButtonDown(int x, int y, int lDisplayID);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(8)]
        void OnDlgLButtonUp(int x, int y, int lDisplayID);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(9)]
        void OnDlgRButtonDown(int x, int y, int lDisplayID);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(10)]
        void OnDlgMouseMove(int x, int y, int lDisplayID);
        /// <summary>
        /// zDelta is first, before x, y and the display id.
        /// </summary>
        [DispId(11)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void OnDlgMouseWheel(int zDelta, int x, int y, int lDisplayID);
        /// <summary>
        /// The plain button callbacks from here on carry only coordinates.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(12)]
        void OnLButtonDown(int x, int y);
        [DispId(13)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void OnLButtonUp(int x, int y);
        [DispId(14)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void OnRButtonDown(int x, int y);
        [DispId(15)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void OnRButtonUp(int x, int y);
    }
}
