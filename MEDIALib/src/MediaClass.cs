/*
 * Declares the managed side of a creatable COM control. Creating a MediaClass asks COM for the
 * object registered under the class Guid. Each extern property and method has no managed body: the
 * runtime's COM interop forwards it to the control through IDispatch, picking the member by its
 * DispId, and hands back the int the control returns. Calls from the control on its _DMediaEvents
 * source interface reach managed code through the events declared at the end. Only the signatures
 * live here, so any change must keep names, DispIds, parameter order and parameter types in step
 * with the control.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace MEDIALib
{
    /// <summary>
    /// ComImport with a class Guid makes `new MediaClass()` activate the object through COM. The
    /// control must be registered on the machine, or construction fails with a COMException.
    /// ClassInterfaceType.None means no class interface is generated, so callers use the
    /// implemented interfaces. The ComSourceInterfaces string holds the fully qualified managed
    /// name of the event interface, ending in nulls. Renaming or moving _DMediaEvents breaks event
    /// hookup unless this string changes with it.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("MEDIALib._DMediaEvents\0\0")]
    [Guid("E0CD49C3-18B2-43F5-BAB2-0556D45D0588")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl)]
    [ComImport]
    public class MediaClass : _DMedia, Media, _DMediaEvents_Event
    {
        /// <summary>
        /// Time of the frame on show and the state of the connection, read from the control. The
        /// DispIds must be the same as in _DMedia.
        /// </summary>
        [DispId(1)]
        public extern virtual int Timestamp { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        /// <summary>
        /// Getter only, so reading it is the only call made for DispId 2. The meaning of its int
        /// value is defined by the control.
        /// </summary>
        [DispId(2)]
        public extern virtual int ConnectionStatus { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; }
        /// <summary>
        /// PreserveSig keeps the signature as written, so the int result reaches the caller as the
        /// method's own return value; the same flag on every later method has the same purpose.
        /// Arguments go by position as BSTR, int, BSTR, BSTR, int, and each string is marshalled as
        /// a BSTR for the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(14)]
        public extern virtual int PlayStartMethod([MarshalAs(UnmanagedType.BStr)] string pszIP, int lPort, [MarshalAs(UnmanagedType.BStr)] string pszUserName, [MarshalAs(UnmanagedType.BStr)] string pszPassword, int lChannelID);
        /// <summary>
        /// All seven arguments are plain ints passed in this order. Nothing on the managed side
        /// checks their ranges, so any limits are enforced only by the control.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(15)]
        public extern virtual int SetMDParamMethod(int lMdType, int lDispMode, int lNoiseTh, int lMotionTh, int lUpdateFreq, int lUnionFrames, int MDOnflag);
        /// <summary>
        /// The region arrives at the control as one BSTR. Its format is parsed by the control, not
        /// here.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(16)]
        public extern virtual int SetMDROIMethod([MarshalAs(UnmanagedType.BStr)] string pROI);
        /// <summary>
        /// A single int flag; which values the control accepts is up to the control.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(17)]
        public extern virtual int AudioControlMethod(int AudioOnflag);
        /// <summary>
        /// The volume is passed through unclamped.
        /// </summary>
        [DispId(18)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public extern virtual int AudioSetVolumeMethod(int lVolume);
        /// <summary>
        /// Path and file name travel as two separate BSTRs. Nothing here joins them, checks them or
        /// creates the folder.
        /// </summary>
        [DispId(19)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public extern virtual int SnapshotMethod([MarshalAs(UnmanagedType.BStr)] string lpszSavePath, [MarshalAs(UnmanagedType.BStr)] string lpszFileName);
        /// <summary>
        /// A command code plus two ids, passed by position. The command values are defined by the
        /// control.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(20)]
        public extern virtual int PlayControlMethod(int lCommand, int lCameraID, int lUserID);
        /// <summary>
        /// Fourteen arguments passed strictly by position: text colour as separate R, G, B ints,
        /// then a background flag, then background R, G, B. Swapping any two ints of the same type
        /// still compiles but changes what the control receives.
        /// </summary>
        [DispId(21)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public extern virtual int SetOSDMethod(int lOSDMode, [MarshalAs(UnmanagedType.BStr)] string pszText, int lSelectedPos, int x, int y, int lFontSize, [MarshalAs(UnmanagedType.BStr)] string pszFacename, int lTextR, int lTextG, int lTextB, int lTranspBk, int lBkR, int lBkG, int lBkB);
        /// <summary>
        /// One command int. The set of valid commands is the control's own.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(22)]
        public extern virtual int RotateControlMethod(int lCommand);
        /// <summary>
        /// Command, display id and display mode go as three ints, in that order.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(23)]
        public extern virtual int FullScreenCtrlMethod(int lCommand, int lDisplayID, int lDisplayMode);
        /// <summary>
        /// The device-context handle is passed as an int, together with a width and a height.
        /// </summary>
        [DispId(24)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public extern virtual int ShowPicMethod(int lHDC, int lWidth, int lHeight);
        /// <summary>
        /// This only calls the control's member. It does not release the runtime callable wrapper,
        /// which happens separately, when the wrapper is collected or released through Marshal.
        /// </summary>
        [DispId(25)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public extern virtual int DestroyMethod();
        /// <summary>
        /// Command code, then path and file name as BSTRs, then the size limit as an int, in that
        /// order.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(26)]
        public extern virtual int AVIRecControlMethod(int lCommand, [MarshalAs(UnmanagedType.BStr)] string lpszSavePath, [MarshalAs(UnmanagedType.BStr)] string lpszFileName, int lMaxSize);
        /// <summary>
        /// The answer comes back as the int result, not as a bool. The caller must interpret the
        /// control's code.
        /// </summary>
        [DispId(27)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public extern virtual int IsFileExistMethod([MarshalAs(UnmanagedType.BStr)] string lpszFilePath, [MarshalAs(UnmanagedType.BStr)] string lpszFileName);
        /// <summary>
        /// Bound by DispId 28, not by its name, so the missing "Method" suffix has no effect on the
        /// call.
        /// </summary>
        [DispId(28)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public extern virtual int DoDisconnect();
        [DispId(29)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public extern virtual int PreConnectMethod(int lCameraID);
        /// <summary>
        /// Takes no arguments, so which camera it switches to is decided entirely inside the
        /// control.
        /// </summary>
        [DispId(30)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public extern virtual int SwitchCameraMethod();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(31)]
        public extern virtual int AudioPostControlMethod(int lCommand);
        /// <summary>
        /// Despite its name this is an ordinary method, not an event. It takes the same first four
        /// arguments as PlayStartMethod, but without the channel.
        /// </summary>
        [DispId(32)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public extern virtual int ConnectHostEvent([MarshalAs(UnmanagedType.BStr)] string pszIP, int lPort, [MarshalAs(UnmanagedType.BStr)] string pszUserName, [MarshalAs(UnmanagedType.BStr)] string pszPassword);
        /// <summary>
        /// This method and the four Dlg methods after it pass pointer coordinates into the control
        /// as ints.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(33)]
        public extern virtual int DlgLButtonDown(int x, int y);
        [DispId(34)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public extern virtual int DlgLButtonUp(int x, int y);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(35)]
        public extern virtual int DlgRButtonDown(int x, int y);
        [DispId(36)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public extern virtual int DlgMouseMove(int x, int y);
        /// <summary>
        /// zDelta comes before x and y, the same order as the first three parameters of
        /// OnDlgMouseWheel.
        /// </summary>
        [DispId(37)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public extern virtual int DlgMouseWheel(int zDelta, int x, int y);
        /// <summary>
        /// The events of _DMediaEvents_Event; the runtime serves them through the event provider.
        /// </summary>
        public virtual extern event _DMediaEvents_OnMDTriggeredEventHandler OnMDTriggered;
        /// <summary>
        /// Each event's delegate has exactly the parameter list of the _DMediaEvents method with
        /// the same name, so handlers receive the arguments in that method's order.
        /// </summary>
        public virtual extern event _DMediaEvents_OnReqFSOffEventHandler OnReqFSOff;
        /// <summary>
        /// Carries a stop code and a timestamp, both ints.
        /// </summary>
        public virtual extern event _DMediaEvents_OnAVIConverterStopEventHandler OnAVIConverterStop;
        public virtual extern event _DMediaEvents_OnLButtonDblClkEventHandler OnLButtonDblClk;
        public virtual extern event _DMediaEvents_OnAudioPostErrorEventHandler OnAudioPostError;
        /// <summary>
        /// The seven ints arrive in the order of the _DMediaEvents declaration, with the event time
        /// first.
        /// </summary>
        public virtual extern event _DMediaEvents_OnEventTriggeredEventHandler OnEventTriggered;
        /// <summary>
        /// The OnDlg events here through OnDlgMouseWheel add a display id after the coordinates,
        /// which the matching Dlg methods do not take.
        /// </summary>
        public virtual extern event _DMediaEvents_OnDlgLButtonDownEventHandler OnDlgLButtonDown;
        public virtual extern event _DMediaEvents_OnDlgLButtonUpEventHandler OnDlgLButtonUp;
        public virtual extern event _DMediaEvents_OnDlgRButtonDownEventHandler OnDlgRButtonDown;
        public virtual extern event _DMediaEvents_OnDlgMouseMoveEventHandler OnDlgMouseMove;
        public virtual extern event _DMediaEvents_OnDlgMouseWheelEventHandler OnDlgMouseWheel;
        /// <summary>
        /// The four plain mouse events from here on carry only x and y, with no display id.
        /// </summary>
        public virtual extern event _DMediaEvents_OnLButtonDownEventHandler OnLButtonDown;
        public virtual extern event _DMediaEvents_OnLButtonUpEventHandler OnLButtonUp;
        public virtual extern event _DMediaEvents_OnRButtonDownEventHandler OnRButtonDown;
        public virtual extern event _DMediaEvents_OnRButtonUpEventHandler OnRButtonUp;
    }
}
