/*
 * Declares a managed class that stands for a registered COM control. Every property and method is
 * extern with InternalCall, so none has a managed body, and the runtime hands each call to the
 * native object created for the GUID in the attributes. Constructing the class with new creates
 * that COM object, which the FCanCreate flag allows. Arguments are 32-bit ints or strings
 * marshalled as BSTRs on each call, and int results come back as the control produced them. The
 * OnError event is wired to the source interface named in ComSourceInterfaces. No call order is
 * enforced on this side; any required sequence lives in the control.
 */
namespace DrareRix
{
    
    
    /// <summary>
    /// ipropsapiCtrlClass
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("69ADBDBE-2035-4144-B52E-14753EB07CE9")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.ComSourceInterfaces("DrareRix._IipropsapiCtrlEvents\0\0")]
    public class ipropsapiCtrlClass : IipropsapiCtrl, ipropsapiCtrl, _IipropsapiCtrlEvents_Event
    {
        
        /// <summary>
        /// Connection settings and the UID given to Connect. The DispIds must be the same as in
        /// IipropsapiCtrl.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern string IPAddr { [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }

        /// <summary>
        /// The port travels as a plain 32-bit int in both directions. A negative value or one above
        /// 65535 is not rejected here, so any range check happens in the control when the value is
        /// stored or used.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern int HttpPort { [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] set; }

        /// <summary>
        /// Both accessors marshal a BSTR. Assigning null sends a null BSTR, while assigning an
        /// empty string sends a zero-length BSTR, and the control may treat the two differently.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern string UserName { [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }

        /// <summary>
        /// Like UserName, the value crosses as a BSTR each time it is set or read. The getter
        /// returns whatever string the control hands back, with no caching in this class.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern string Password { [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }

        /// <summary>
        /// The device type is stored as an int whose meaning belongs to the control. Nothing here
        /// restricts it to a set of allowed values, so any int reaches the native side.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual extern int DeviceType { [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] set; }

        /// <summary>
        /// The property has only a getter, so managed code can read the UID but cannot assign it. A
        /// UID reaches the control through the argument of Connect instead.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        public virtual extern int UID { [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// The event of _IipropsapiCtrlEvents_Event; the runtime serves it through the event
        /// provider.
        /// </summary>
        public virtual extern event _IipropsapiCtrlEvents_OnErrorEventHandler OnError;

        /// <summary>
        /// Every member here carries a DispId that must match the control's own dispatch numbering.
        /// Calls made through the dispatch interface bind by this number, not by the name. Renaming
        /// a method is harmless, but changing its DispId sends the call to a different entry.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(80)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int Open();

        /// <summary>
        /// The UID is passed by value as a 32-bit int. Any meaning of the value or of the returned
        /// int belongs to the control, so callers should treat the result as the control's status
        /// code.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(81)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int Connect([System.Runtime.InteropServices.InAttribute()] int UID);

        /// <summary>
        /// Close and Disconnect return nothing, so a failure during teardown cannot be seen from
        /// the return value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(82)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Close();

        /// <summary>
        /// This takes no arguments, unlike Connect, which receives a UID. It therefore acts on
        /// whatever connection state this control instance holds, and repeating the UID is not
        /// possible here.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(83)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Disconnect();

        /// <summary>
        /// The argument order of channel, command and mode is part of the COM signature. Swapping
        /// them still compiles because all three are int, but the control then reads the wrong
        /// values.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(84)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int RecCtrl([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] int mode);

        /// <summary>
        /// Channel and mode are two independent ints in that order. Unlike Play, no time string is
        /// passed, and the returned int is the control's status code for the request.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(85)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int PlayLive([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int mode);

        /// <summary>
        /// The timeDate string is marshalled as a BSTR. Its text format is decided by the control,
        /// and a wrongly shaped string is only rejected, if at all, on the native side.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(86)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int Play([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string timeDate, [System.Runtime.InteropServices.InAttribute()] int mode);

        /// <summary>
        /// fileName crosses as a BSTR. Passing null sends a null BSTR rather than an empty string,
        /// so the control decides how a missing name is handled.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(87)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int PlayFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName, [System.Runtime.InteropServices.InAttribute()] int mode);

        /// <summary>
        /// There is no channel argument, unlike Play, PlayLive and RecCtrl. The command, speed and
        /// mode ints are forwarded in that order, and all three share one type, so swapping them
        /// still compiles.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(88)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int PlayControl([System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] int speed, [System.Runtime.InteropServices.InAttribute()] int mode);

        /// <summary>
        /// This takes no arguments and returns one int. It reads state held by this control
        /// instance, not state for a channel given by the caller.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(89)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetPlayStatus();

        /// <summary>
        /// The speed comes back as a plain int. Nothing on this side ties it to the speed argument
        /// of PlayControl, so any relation between the two comes from the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(90)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetPlaySpeed();

        /// <summary>
        /// This returns a single int with no scaling or conversion applied here. Any unit or
        /// fixed-point packing of the rate is defined by the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(91)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetFrameRate();

        /// <summary>
        /// All six axes go as separate ints in this order: pan, tilt, zoom, focus, iris. Since
        /// every parameter shares the same type, a misordered call still compiles.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(92)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int CameraControl([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int pan, [System.Runtime.InteropServices.InAttribute()] int tilt, [System.Runtime.InteropServices.InAttribute()] int zoom, [System.Runtime.InteropServices.InAttribute()] int focus, [System.Runtime.InteropServices.InAttribute()] int iris);

        /// <summary>
        /// This takes one fewer argument than CameraControl and has no iris. The two parameter
        /// lists must not be treated as interchangeable.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(93)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SetCameraPosition([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int pan, [System.Runtime.InteropServices.InAttribute()] int tilt, [System.Runtime.InteropServices.InAttribute()] int zoom, [System.Runtime.InteropServices.InAttribute()] int focus);

        /// <summary>
        /// The whole position comes back as a single int. Any packing of pan, tilt and zoom into
        /// that value is defined by the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(94)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetCameraPosition([System.Runtime.InteropServices.InAttribute()] int channel);

        /// <summary>
        /// Channel, command, data and mode go across in that order. The data int is passed through
        /// untouched, and this wrapper does not relate it to the command value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(95)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int CameraOperation([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] int data, [System.Runtime.InteropServices.InAttribute()] int mode);

        /// <summary>
        /// This takes the same three-int shape as RecCtrl: channel, command, then mode. Because the
        /// DispIds differ (96 against 84), the same arguments reach a different native entry.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(96)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int AlarmOperation([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] int mode);

        /// <summary>
        /// Unlike AlarmOperation, this takes no channel, so a single int covers the alarm state for
        /// the whole instance. Any per-channel packing in that int is defined by the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(97)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetAlarmStatus();

        /// <summary>
        /// The status is queried per channel and returned as one int. The channel number is passed
        /// as is, so an out-of-range channel is left to the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(98)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetDeviceStatus([System.Runtime.InteropServices.InAttribute()] int channel);

        /// <summary>
        /// This takes a channel like RecCtrl and returns a single int. Reading the status does not
        /// repeat the command or mode that RecCtrl was given.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(99)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetRecCtrlStatus([System.Runtime.InteropServices.InAttribute()] int channel);

        /// <summary>
        /// This is the per-channel status query that sits next to CameraOperation in the DispId
        /// numbering. It takes only the channel and returns one int.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(100)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetCameraOperationStatus([System.Runtime.InteropServices.InAttribute()] int channel);

        /// <summary>
        /// Search and SearchEx have identical parameter lists but different DispIds (101 and 111).
        /// Which one is called matters to the control even though the managed signatures match.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(101)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int Search([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string startTimeDate, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string endTimeDate, [System.Runtime.InteropServices.InAttribute()] int type, [System.Runtime.InteropServices.InAttribute()] int mode);

        /// <summary>
        /// The BSTR result is converted to a managed string and the native copy is released by the
        /// marshaller. The caller owns only the managed string.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(102)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetFrameTime();

        /// <summary>
        /// This returns nothing and takes nothing. As with Close and Disconnect, a failure cannot
        /// be seen from a return value.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(103)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ClearImage();

        /// <summary>
        /// The three BSTR arguments are marshalled independently, so a null fileName is passed
        /// through as a null BSTR alongside valid time strings.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(104)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int FtpGet([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string startTimeDate, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string endTimeDate, [System.Runtime.InteropServices.InAttribute()] int dataType, [System.Runtime.InteropServices.InAttribute()] int eventType, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName, [System.Runtime.InteropServices.InAttribute()] int mode);

        /// <summary>
        /// There is no argument naming which transfer to cancel, so it applies to whatever transfer
        /// state this instance holds. The int result is the control's status code.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(105)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int FtpCancel();

        /// <summary>
        /// This is separate from FtpCancel under DispId 106. It takes no arguments, and its int
        /// result is the control's status code.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(106)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int FtpServerClose();

        /// <summary>
        /// This returns the transfer state as one int with no arguments. It can be polled alongside
        /// GetFtpTransRate and GetFtpTransByte, which are separate calls with no shared snapshot on
        /// this side.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(107)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetFtpStatus();

        /// <summary>
        /// The rate is a single int with no unit conversion here. Each call crosses to the control
        /// afresh, so two reads may differ while a transfer is running.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(108)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetFtpTransRate();

        /// <summary>
        /// The byte count is a signed 32-bit int, so it can only report values from 0 up to
        /// 2147483647. Any larger count cannot be represented in this return type.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(109)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetFtpTransByte();

        /// <summary>
        /// The file name crosses as a BSTR and is used by the control as given. Nothing on this
        /// side checks the path, the extension or whether the folder exists.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(110)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SaveJpegImage([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName);

        /// <summary>
        /// This has the same shape as Search. Keep the DispId at 111 so the call reaches the
        /// extended entry.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(111)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SearchEx([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string startTimeDate, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string endTimeDate, [System.Runtime.InteropServices.InAttribute()] int type, [System.Runtime.InteropServices.InAttribute()] int mode);

        /// <summary>
        /// This returns a BSTR converted to a managed string. No parsing happens on this side, so
        /// its format is whatever the control produces.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(112)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetDevTimeZone();

        /// <summary>
        /// This takes no arguments and returns an int status. It pairs with GetWaitingFuncCount,
        /// which can be read afterwards to see the count the control reports.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(113)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int ClearWaitingFunc();

        /// <summary>
        /// The count is returned as an int. No managed counter backs it, so the value always comes
        /// from the control at the moment of the call.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(114)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetWaitingFuncCount();

        /// <summary>
        /// Type and maxCount go in as ints, and the log comes back as one BSTR converted to a
        /// managed string. maxCount is not checked here, so a zero or negative value reaches the
        /// control unchanged.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(115)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetDeviceLog([System.Runtime.InteropServices.InAttribute()] int type, [System.Runtime.InteropServices.InAttribute()] int maxCount);

        /// <summary>
        /// Despite its name, this returns an int rather than a string. Any detailed text is read
        /// through other calls such as GetInfoString.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(116)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetDevCurrentInfo();

        /// <summary>
        /// The key goes in as a BSTR and the answer comes back as a BSTR. An unknown key is handled
        /// by the control, not by this wrapper.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(117)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetInfoString([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string key);

        /// <summary>
        /// There are 27 positional int arguments: four groups of sensitivity plus a rectangle (a,
        /// b, c, d), then the image width and height, then the mode. Each group is sensitivity,
        /// xTopLeft, yTopLeft, xBottomRight, yBottomRight. Shifting one argument misaligns every
        /// group after it, and the compiler cannot catch this because all are int.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(118)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int VmdSearchEx([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string startTimeDate, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string endTimeDate, [System.Runtime.InteropServices.InAttribute()] int mask, [System.Runtime.InteropServices.InAttribute()] int aSensitivity, [System.Runtime.InteropServices.InAttribute()] int axTopLeft, [System.Runtime.InteropServices.InAttribute()] int ayTopLeft, [System.Runtime.InteropServices.InAttribute()] int axBottomRight, [System.Runtime.InteropServices.InAttribute()] int ayBottomRight, [System.Runtime.InteropServices.InAttribute()] int bSensitivity, [System.Runtime.InteropServices.InAttribute()] int bxTopLeft, [System.Runtime.InteropServices.InAttribute()] int byTopLeft, [System.Runtime.InteropServices.InAttribute()] int bxBottomRight, [System.Runtime.InteropServices.InAttribute()] int byBottomRight, [System.Runtime.InteropServices.InAttribute()] int cSensitivity, [System.Runtime.InteropServices.InAttribute()] int cxTopLeft, [System.Runtime.InteropServices.InAttribute()] int cyTopLeft, [System.Runtime.InteropServices.InAttribute()] int cxBottomRight, [System.Runtime.InteropServices.InAttribute()] int cyBottomRight, [System.Runtime.InteropServices.InAttribute()] int dSensitivity, [System.Runtime.InteropServices.InAttribute()] int dxTopLeft, [System.Runtime.InteropServices.InAttribute()] int dyTopLeft, [System.Runtime.InteropServices.InAttribute()] int dxBottomRight, [System.Runtime.InteropServices.InAttribute()] int dyBottomRight, [System.Runtime.InteropServices.InAttribute()] int imageWidth, [System.Runtime.InteropServices.InAttribute()] int imageHeight, [System.Runtime.InteropServices.InAttribute()] int mode);

        /// <summary>
        /// This takes no arguments, so it does not say which search to stop. Search, SearchEx and
        /// VmdSearchEx all have different DispIds, but none of them returns a handle that could be
        /// passed here.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(119)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SearchCancel();

        /// <summary>
        /// isDst is an int flag passed next to the time string, so the same wall-clock text can
        /// name two instants around a daylight-saving change.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(120)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int PlayControlByTime([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string timeDate, [System.Runtime.InteropServices.InAttribute()] int isDst, [System.Runtime.InteropServices.InAttribute()] int mode);

        /// <summary>
        /// Width and height both have to fit in the one int returned here. Any split of that int
        /// into two values is defined by the control, and no decoding happens on this side.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(121)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetImageResolution();

        /// <summary>
        /// The position is given as two ints. Their coordinate space is the control's, with no
        /// conversion done here.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(122)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int DigitalZoomMove([System.Runtime.InteropServices.InAttribute()] int xPosition, [System.Runtime.InteropServices.InAttribute()] int yPosition);

        /// <summary>
        /// This is the read-back side of DigitalZoomMove, but it returns one int where the move
        /// took two. Any packing of x and y into the result belongs to the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(123)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetDigitalZoomPosition();

        /// <summary>
        /// This is the first of four set and get pairs keyed by the same type int. Each setter
        /// takes type plus one value, and each getter takes only the type and returns the stored
        /// int.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(124)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SetIntelligentView([System.Runtime.InteropServices.InAttribute()] int type, [System.Runtime.InteropServices.InAttribute()] int command);

        /// <summary>
        /// This reads back the state set by SetIntelligentView for the same type. The type is
        /// passed unchanged, so a type never set is answered by the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(125)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetIntelligentView([System.Runtime.InteropServices.InAttribute()] int type);

        /// <summary>
        /// The color is a plain int. This wrapper does not convert it from a System.Drawing color,
        /// so its byte order is whatever the control expects.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(126)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SetIntelligentViewColor([System.Runtime.InteropServices.InAttribute()] int type, [System.Runtime.InteropServices.InAttribute()] int color);

        /// <summary>
        /// This returns the color for the given type as an int in the control's format, with no
        /// conversion to a managed color type.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(127)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetIntelligentViewColor([System.Runtime.InteropServices.InAttribute()] int type);

        /// <summary>
        /// This sets the size for one type. The value is not range-checked here, so zero or
        /// negative sizes reach the control as given.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(128)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SetIntelligentViewSize([System.Runtime.InteropServices.InAttribute()] int type, [System.Runtime.InteropServices.InAttribute()] int size);

        /// <summary>
        /// This reads back the size stored for a type, matching SetIntelligentViewSize by the
        /// shared type argument.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(129)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetIntelligentViewSize([System.Runtime.InteropServices.InAttribute()] int type);

        /// <summary>
        /// The time is an int with no unit conversion on this side. As in the other setters of this
        /// group, type comes first and the value second.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(130)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SetIntelligentViewTrackTime([System.Runtime.InteropServices.InAttribute()] int type, [System.Runtime.InteropServices.InAttribute()] int time);

        /// <summary>
        /// This returns the track time stored for the type as an int in the same units the setter
        /// received.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(131)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetIntelligentViewTrackTime([System.Runtime.InteropServices.InAttribute()] int type);

        /// <summary>
        /// Eleven arguments, two of them BSTR (text and font), the rest int. The order is fixed by
        /// the COM signature.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(132)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int TitleOperation([System.Runtime.InteropServices.InAttribute()] int id, [System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string text, [System.Runtime.InteropServices.InAttribute()] int xPosition, [System.Runtime.InteropServices.InAttribute()] int yPosition, [System.Runtime.InteropServices.InAttribute()] int align, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string font, [System.Runtime.InteropServices.InAttribute()] int fontSize, [System.Runtime.InteropServices.InAttribute()] int foreColor, [System.Runtime.InteropServices.InAttribute()] int borderColor, [System.Runtime.InteropServices.InAttribute()] int style);

        /// <summary>
        /// The id matches the id passed to TitleOperation and TitleOperationEx, and the title text
        /// comes back as a BSTR converted to a managed string.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(133)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetTitle([System.Runtime.InteropServices.InAttribute()] int id);

        /// <summary>
        /// This takes eight ints: id, command, color, size, then the top-left and bottom-right
        /// corners. The corners are not ordered or checked here, so a swapped rectangle reaches the
        /// control unchanged.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(134)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int BoxOperation([System.Runtime.InteropServices.InAttribute()] int id, [System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] int color, [System.Runtime.InteropServices.InAttribute()] int size, [System.Runtime.InteropServices.InAttribute()] int xTopLeft, [System.Runtime.InteropServices.InAttribute()] int yTopLeft, [System.Runtime.InteropServices.InAttribute()] int xBottomRight, [System.Runtime.InteropServices.InAttribute()] int yBottomRight);

        /// <summary>
        /// Only fileName is a BSTR; command, formatType, audioEnable and splitInterval are ints.
        /// audioEnable is an int flag rather than a bool, so any nonzero value passes through as
        /// given.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(135)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SaveFile([System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName, [System.Runtime.InteropServices.InAttribute()] int formatType, [System.Runtime.InteropServices.InAttribute()] int audioEnable, [System.Runtime.InteropServices.InAttribute()] int splitInterval);

        /// <summary>
        /// This returns an OLE IPicture through a runtime callable wrapper. The underlying COM
        /// object lives until the wrapper is released, by Marshal.ReleaseComObject or by
        /// finalization.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(136)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern stdole.IPicture GetJpegImage();

        /// <summary>
        /// This saves to a file named by a BSTR and returns an int status, while GetBitmapImage
        /// hands the picture back as an object instead of writing a file.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(137)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SaveBitmapImage([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName);

        /// <summary>
        /// Like GetJpegImage, the IPicture keeps a native picture alive until its wrapper is
        /// released.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(138)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern stdole.IPicture GetBitmapImage();

        /// <summary>
        /// The command is a single int. The state it produces is read back through
        /// GetAudioSendStatus, which is a separate call with its own DispId.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(139)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int AudioSend([System.Runtime.InteropServices.InAttribute()] int command);

        /// <summary>
        /// This takes no arguments and returns an int, so the audio send state is per control
        /// instance rather than per channel.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(140)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetAudioSendStatus();

        /// <summary>
        /// imageWidth and imageHeight go with xPosition and yPosition, so the point is read
        /// relative to that image size. A point outside the given size is left to the control to
        /// reject.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(141)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int CameraCentering([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int xPosition, [System.Runtime.InteropServices.InAttribute()] int yPosition, [System.Runtime.InteropServices.InAttribute()] int imageWidth, [System.Runtime.InteropServices.InAttribute()] int imageHeight);

        /// <summary>
        /// alarmTermNo sits between channel and command. All three are ints, so passing them in the
        /// wrong order still compiles.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(142)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int CameraAuxControl([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int alarmTermNo, [System.Runtime.InteropServices.InAttribute()] int command);

        /// <summary>
        /// This reads the state for the same channel and alarmTermNo pair that CameraAuxControl
        /// addressed. The command is not repeated.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(143)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetCameraAuxStatus([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int alarmTermNo);

        /// <summary>
        /// This takes no arguments and returns an int. It pairs with MultiSyncTime, which is the
        /// call that carries a time string.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(144)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int MultiSyncPause();

        /// <summary>
        /// As in PlayControlByTime, isDst travels next to the time string, so the same text can
        /// name two instants. The string format is decided by the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(145)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int MultiSyncTime([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string syncTime, [System.Runtime.InteropServices.InAttribute()] int isDst);

        /// <summary>
        /// This returns a single int with no arguments. Any packing of coordinates into that int is
        /// defined by the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(146)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetPicturePosition();

        /// <summary>
        /// Ten arguments; fileName and fileList are BSTRs. Any list syntax inside fileList is
        /// parsed by the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(147)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int ConvertFile([System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileList, [System.Runtime.InteropServices.InAttribute()] int format, [System.Runtime.InteropServices.InAttribute()] int width, [System.Runtime.InteropServices.InAttribute()] int height, [System.Runtime.InteropServices.InAttribute()] int audioMode, [System.Runtime.InteropServices.InAttribute()] int splitInterval, [System.Runtime.InteropServices.InAttribute()] int refreshInterval, [System.Runtime.InteropServices.InAttribute()] int videoQuality);

        /// <summary>
        /// This has the same four-int shape as SetInternetModeCam: channel, command, streamType,
        /// streamNo. Only the DispId (148 against 168) chooses which entry runs.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(148)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SetMultiAutoStMode([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] int streamType, [System.Runtime.InteropServices.InAttribute()] int streamNo);

        /// <summary>
        /// The time is a BSTR and isDst an int flag, as in MultiSyncTime. The return is the
        /// control's status code, and no managed DateTime conversion happens here.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(149)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SetCameraTime([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string timeDate, [System.Runtime.InteropServices.InAttribute()] int isDst);

        /// <summary>
        /// The id is a string passed as a BSTR, not an int, unlike the numeric ids used by
        /// TitleOperation and BoxOperation.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(150)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SetPersonalID([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string id);

        /// <summary>
        /// This returns an int, whereas GetFileInfoEx takes an extra infoId and returns a string.
        /// The two calls must not be treated as interchangeable.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(151)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetFileInfo([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName);

        /// <summary>
        /// Two BSTRs surround the type int: fileName first, value last. A null value is sent as a
        /// null BSTR rather than an empty string.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(152)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SetFileInfo([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName, [System.Runtime.InteropServices.InAttribute()] int type, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string value);

        /// <summary>
        /// zoom_r and focus_length are ints in that order. DistortionAdjust, which takes x and y,
        /// is a separate call.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(153)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SetCorrectDistortionParam([System.Runtime.InteropServices.InAttribute()] int zoom_r, [System.Runtime.InteropServices.InAttribute()] int focus_length);

        /// <summary>
        /// The x and y ints are passed unchanged. Their coordinate space is the control's, and
        /// nothing here relates them to an image size.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(154)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int DistortionAdjust([System.Runtime.InteropServices.InAttribute()] int x, [System.Runtime.InteropServices.InAttribute()] int y);

        /// <summary>
        /// command comes first and fileName second. The int result is the control's status code.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(155)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int DetectAlteration([System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName);

        /// <summary>
        /// This takes only a command int and returns the control's status code. It stands apart
        /// from the FtpGet family, which carries channel and time arguments.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(156)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SetFtpPermissionCam([System.Runtime.InteropServices.InAttribute()] int command);

        /// <summary>
        /// This takes an imageType int and returns an int status, not the list itself. Any file
        /// names it produces are not handed back through this signature.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(157)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int FtpGetFileList([System.Runtime.InteropServices.InAttribute()] int imageType);

        /// <summary>
        /// srcFileName and distFileName are both BSTRs in that order. Because they share a type,
        /// swapping source and destination still compiles.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(158)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int FtpGetCam([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string srcFileName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string distFileName, [System.Runtime.InteropServices.InAttribute()] int mode);

        /// <summary>
        /// This deletes by name, whereas FtpDeleteCam takes an imageType int instead. The two calls
        /// select files differently.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(159)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int FtpDeleteCamFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName);

        /// <summary>
        /// Unlike the neighbouring methods, imageType has no InAttribute. For a by-value int the
        /// marshalling is the same either way.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(160)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int FtpDeleteCam(int imageType);

        /// <summary>
        /// The DispId jumps from 160 to 163. Entries 161 and 162 are not declared here, so new
        /// members must not be given those numbers casually.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(163)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int CameraLEDControl([System.Runtime.InteropServices.InAttribute()] int command);

        /// <summary>
        /// This is TitleOperation plus a trailing transmissivity argument, under its own DispId
        /// 165. The two cannot be swapped by dropping the last argument.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(165)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int TitleOperationEx([System.Runtime.InteropServices.InAttribute()] int id, [System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string text, [System.Runtime.InteropServices.InAttribute()] int xPosition, [System.Runtime.InteropServices.InAttribute()] int yPosition, [System.Runtime.InteropServices.InAttribute()] int align, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string font, [System.Runtime.InteropServices.InAttribute()] int fontSize, [System.Runtime.InteropServices.InAttribute()] int foreColor, [System.Runtime.InteropServices.InAttribute()] int borderColor, [System.Runtime.InteropServices.InAttribute()] int style, [System.Runtime.InteropServices.InAttribute()] int transmissivity);

        /// <summary>
        /// This is BoxOperation with transmissivity appended. The extended form uses DispId 166,
        /// not 134.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(166)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int BoxOperationEx([System.Runtime.InteropServices.InAttribute()] int id, [System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] int color, [System.Runtime.InteropServices.InAttribute()] int size, [System.Runtime.InteropServices.InAttribute()] int xTopLeft, [System.Runtime.InteropServices.InAttribute()] int yTopLeft, [System.Runtime.InteropServices.InAttribute()] int xBottomRight, [System.Runtime.InteropServices.InAttribute()] int yBottomRight, [System.Runtime.InteropServices.InAttribute()] int transmissivity);

        /// <summary>
        /// This is the bitmap counterpart of TitleOperationEx and BoxOperationEx, with fileName as
        /// the only BSTR. maskColor and transmissivity are ints passed unchanged.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(167)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int BitmapOperationEx([System.Runtime.InteropServices.InAttribute()] int id, [System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName, [System.Runtime.InteropServices.InAttribute()] int xPosition, [System.Runtime.InteropServices.InAttribute()] int yPosition, [System.Runtime.InteropServices.InAttribute()] int maskColor, [System.Runtime.InteropServices.InAttribute()] int transmissivity);

        /// <summary>
        /// This shares its four-int shape with SetMultiAutoStMode. Keep DispId 168 so the call
        /// reaches this entry and not the other one.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(168)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SetInternetModeCam([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] int streamType, [System.Runtime.InteropServices.InAttribute()] int streamNo);

        /// <summary>
        /// The numbering jumps from 168 to 173, so 169 to 172 are not declared in this class.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(173)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetLoginStatus();

        /// <summary>
        /// This returns an int with no arguments. It is separate from the UID property, which is a
        /// read-only getter under DispId 6.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(174)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetUIDInfo();

        /// <summary>
        /// Like GetUIDInfo, this takes no arguments and returns a single int whose meaning is
        /// defined by the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(175)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetSIDInfo();

        /// <summary>
        /// All three arguments are BSTRs: start time, end time, then file name. Since they share a
        /// type, the compiler cannot catch a misordered call.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(176)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetStatisticsData([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string startTimeDate, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string endTimeDate, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName);

        /// <summary>
        /// This takes no arguments and returns an int status. Nothing on this side updates the
        /// connection properties after the call.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(177)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int DevRestart();

        /// <summary>
        /// The command is a single int passed unchanged. The result is the control's status code.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(178)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SetUIDPriority([System.Runtime.InteropServices.InAttribute()] int command);

        /// <summary>
        /// DispId 185 follows 178, so 179 to 184 are not declared here. The result is a BSTR
        /// converted to a managed string.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(185)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetFileInfoEx([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName, [System.Runtime.InteropServices.InAttribute()] int infoId);

        /// <summary>
        /// The crop size is given together with the image size, so the crop is read relative to
        /// that image size rather than to fixed pixels.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(186)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SetFCropSize([System.Runtime.InteropServices.InAttribute()] int cropWidth, [System.Runtime.InteropServices.InAttribute()] int cropHeight, [System.Runtime.InteropServices.InAttribute()] int imageWidth, [System.Runtime.InteropServices.InAttribute()] int imageHeight);

        /// <summary>
        /// This is the read-back of SetFCropSize but returns one int, not four. Any split into
        /// width and height is defined by the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(187)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetFCropSize();

        /// <summary>
        /// cropID picks which crop window moves. xPos and yPos are interpreted against the
        /// imageWidth and imageHeight passed in the same call.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(188)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SetFCropPos([System.Runtime.InteropServices.InAttribute()] int cropID, [System.Runtime.InteropServices.InAttribute()] int xPos, [System.Runtime.InteropServices.InAttribute()] int yPos, [System.Runtime.InteropServices.InAttribute()] int imageWidth, [System.Runtime.InteropServices.InAttribute()] int imageHeight);

        /// <summary>
        /// The cropID picks which window to read, and the position comes back as one int. Any
        /// packing of x and y belongs to the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(189)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetFCropPos([System.Runtime.InteropServices.InAttribute()] int cropID);

        /// <summary>
        /// cropID comes first, then zoom, both ints. Like SetFCropPos, the call is addressed by
        /// cropID, so windows are set one at a time.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(190)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SetFCropZoom([System.Runtime.InteropServices.InAttribute()] int cropID, [System.Runtime.InteropServices.InAttribute()] int zoom);

        /// <summary>
        /// This returns the zoom for one cropID as an int, matching what SetFCropZoom stored for
        /// the same id.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(191)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetFCropZoom([System.Runtime.InteropServices.InAttribute()] int cropID);

        /// <summary>
        /// The three angle ints go in this order: adjustAngle, viewAngle, upDown. Their units and
        /// ranges are checked only by the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(192)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SetFPanoramaAngle([System.Runtime.InteropServices.InAttribute()] int adjustAngle, [System.Runtime.InteropServices.InAttribute()] int viewAngle, [System.Runtime.InteropServices.InAttribute()] int upDown);

        /// <summary>
        /// This returns one int for the three angles set by SetFPanoramaAngle. Any packing of those
        /// angles into the result is defined by the control.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(193)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetFPanoramaAngle();

        /// <summary>
        /// This differs from SetFPanoramaAngle in its third argument, centerAngle instead of
        /// upDown. Both are int, so mixing the calls up still compiles.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(194)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SetFWPanoramaAngle([System.Runtime.InteropServices.InAttribute()] int startAngle, [System.Runtime.InteropServices.InAttribute()] int viewAngle, [System.Runtime.InteropServices.InAttribute()] int centerAngle);

        /// <summary>
        /// This reads back what SetFWPanoramaAngle set, as one int, and is kept apart from
        /// GetFPanoramaAngle by DispId 195 against 193.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(195)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int GetFWPanoramaAngle();

        /// <summary>
        /// channel and imageMode are ints in that order. The call returns an int status, not the
        /// image; images are read through GetJpegImage or GetBitmapImage.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(196)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int CamSnapShot([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int imageMode);

        /// <summary>
        /// This is the last DispId in the class at 197. A new member needs a number not used above
        /// so that calls keep reaching their own entries.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(197)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int CameraShutterControl([System.Runtime.InteropServices.InAttribute()] int command);
    }
}
