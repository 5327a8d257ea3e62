/*
 * Declares the dispatch-only interface through which the control's properties and methods are
 * reached. Each member is a late-bound call that the runtime sends through IDispatch::Invoke with
 * that member's DispId. MediaClass implements this interface with identical signatures, so any
 * MediaClass can be used through it. Because binding goes by DispId rather than by slot, the order
 * of members here does not matter. Every DispId, parameter order and parameter type must still
 * agree with the control's dispinterface.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MEDIALib
{
    /// <summary>
    /// The Guid is the interface id. Casting the COM object to _DMedia makes the runtime query the
    /// object for it, and a mismatch makes the cast fail with InvalidCastException.
    /// InterfaceIsIDispatch means there is no vtable layout to keep.
    /// </summary>
    [Guid("BD457177-83B5-4BC8-895D-9B217C1F7A97")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    public interface _DMedia
    {
        /// <summary>
        /// Properties of the control come before the methods and take DispIds below 14. These two
        /// numbers are not read from the control's type library: check them against it.
        /// </summary>
        [DispId(1)]
        int Timestamp { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        /// <summary>
        /// Read-only: only a getter is declared, so assigning it does not compile.
        /// </summary>
        [DispId(2)]
        int ConnectionStatus { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        /// <summary>
        /// Methods take DispIds 14 to 37 with no gaps, one each. A new member needs the DispId the
        /// control assigns, not simply the next free number. It must also be added to MediaClass,
        /// which implements this interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(14)]
        int PlayStartMethod([MarshalAs(UnmanagedType.BStr)] string pszIP, int lPort, [MarshalAs(UnmanagedType.BStr)] string pszUserName, [MarshalAs(UnmanagedType.BStr)] string pszPassword, int lChannelID);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(15)]
        int SetMDParamMethod(int lMdType, int lDispMode, int lNoiseTh, int lMotionTh, int lUpdateFreq, int lUnionFrames, int MDOnflag);
        [DispId(16)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        int SetMDROIMethod([MarshalAs(UnmanagedType.BStr)] string pROI);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(17)]
        int AudioControlMethod(int AudioOnflag);
        [DispId(18)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        int AudioSetVolumeMethod(int lVolume);
        [DispId(19)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        int SnapshotMethod([MarshalAs(UnmanagedType.BStr)] string lpszSavePath, [MarshalAs(UnmanagedType.BStr)] string lpszFileName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(20)]
        int PlayControlMethod(int lCommand, int lCameraID, int lUserID);
        /// <summary>
        /// Same fourteen-argument layout as in MediaClass. The two signatures must change together
        /// or MediaClass no longer compiles.
        /// </summary>
        [DispId(21)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        int SetOSDMethod(int lOSDMode, [MarshalAs(UnmanagedType.BStr)] string pszText, int lSelectedPos, int x, int y, int lFontSize, [MarshalAs(UnmanagedType.BStr)] string pszFacename, int lTextR, int lTextG, int lTextB, int lTranspBk, int lBkR, int lBkG, int lBkB);
        [DispId(22)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        int RotateControlMethod(int lCommand);
        [DispId(23)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        int FullScreenCtrlMethod(int lCommand, int lDisplayID, int lDisplayMode);
        /// <summary>
        /// The device context, width and height all cross as ints.
        /// </summary>
        [DispId(24)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        int ShowPicMethod(int lHDC, int lWidth, int lHeight);
        [DispId(25)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        int DestroyMethod();
        /// <summary>
        /// The size limit is the last argument, after the two strings.
        /// </summary>
        [DispId(26)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        int AVIRecControlMethod(int lCommand, [MarshalAs(UnmanagedType.BStr)] string lpszSavePath, [MarshalAs(UnmanagedType.BStr)] string lpszFileName, int lMaxSize);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(27)]
        int IsFileExistMethod([MarshalAs(UnmanagedType.BStr)] string lpszFilePath, [MarshalAs(UnmanagedType.BStr)] string lpszFileName);
        [DispId(28)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        int DoDisconnect();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(29)]
        int PreConnectMethod(int lCameraID);
        [DispId(30)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        int SwitchCameraMethod();
        [DispId(31)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        int AudioPostControlMethod(int lCommand);
        /// <summary>
        /// A plain method bound by DispId 32, even though its name ends in "Event".
        /// </summary>
        [DispId(32)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        int ConnectHostEvent([MarshalAs(UnmanagedType.BStr)] string pszIP, int lPort, [MarshalAs(UnmanagedType.BStr)] string pszUserName, [MarshalAs(UnmanagedType.BStr)] string pszPassword);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(33)]
        int DlgLButtonDown(int x, int y);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(34)]
        int DlgLButtonUp(int x, int y);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(35)]
        int DlgRButtonDown(int x, int y);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(36)]
        int DlgMouseMove(int x, int y);
        /// <summary>
        /// The last method, at DispId 37. Its zDelta comes before the coordinates.
        /// </summary>
        [DispId(37)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        int DlgMouseWheel(int zDelta, int x, int y);
    }
}
