/*
 * Declares the managed view of a COM dual interface, through which the program calls a native
 * object: five read-write settings and a read-only UID come first, then a long run of methods
 * whose names cover playback, camera, search, FTP, overlay, file and crop work. Nothing here runs
 * managed code. Calls pass through the runtime callable wrapper to the native object, so the order
 * in which members are declared fixes their vtable slots. Strings cross as BSTRs and two methods
 * return stdole.IPicture objects. No member carries PreserveSig, so a failing native HRESULT is
 * thrown as an exception, and each C# return value is the native [out, retval] value.
 */
namespace DrareRix {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ComImport with this GUID means the interface is reached by casting a COM object's wrapper to
    /// it, which makes the runtime call QueryInterface for this GUID; if the object refuses, the
    /// cast throws InvalidCastException, so the GUID must stay exactly as the native side defines
    /// it. No InterfaceTypeAttribute is given, so the default dual layout applies. Early-bound
    /// calls then use the vtable, whose seven IUnknown and IDispatch slots (0 to 6) come before the
    /// members below. The DispIds are not what picks the native method on those calls.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("78BABA78-47AF-4BDD-894A-0843265BD4B0")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4160)))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface IipropsapiCtrl {
        
        /// <summary>
        /// Connection settings read and set before Open and Connect, and the UID that Connect
        /// takes. Properties come before the methods, below DispId 80; their numbers and their
        /// place in the vtable are not read from the control's type library: check them against it.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(1)))]
        string IPAddr { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
        
        /// <summary>
        /// Each accessor takes its own vtable slot in declaration order, get before set. IPAddr
        /// fills slots 7 and 8, so this getter is slot 9 and the setter slot 10. Adding, removing
        /// or reordering any accessor above Open shifts every later slot.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(2)))]
        int HttpPort { get; set; }
        
        /// <summary>
        /// On set, the marshaler builds a BSTR from the managed string for the duration of the
        /// call, and a null string is sent as a null BSTR. On get, the returned BSTR becomes a
        /// managed string and the marshaler frees the BSTR.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(3)))]
        string UserName { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
        
        /// <summary>
        /// Same BSTR get and put marshaling as UserName, in slots 13 and 14.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(4)))]
        string Password { [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set; }
        
        /// <summary>
        /// Plain int get and put pair in slots 15 and 16, passed by value on set and received
        /// through the retval pointer on get.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(5)))]
        int DeviceType { get; set; }
        
        /// <summary>
        /// Read-only, so it takes a single slot, 17, and Open follows at slot 18. Adding a setter
        /// here would move Open and every later method down one slot.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(6)))]
        int UID { get; }
        
        /// <summary>
        /// The DispIds jump from 6 to 80, but slots stay contiguous. From here through DispId 160
        /// every DispId is present, so the slot equals DispId minus 62: Open is 18, and DispId 136
        /// (GetJpegImage) is 74.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(80)))]
        int Open();
        
        /// <summary>
        /// The returned int is the native [out, retval] value, not the HRESULT. A failed HRESULT is
        /// thrown as an exception instead of being returned, so a caller that checks this int only
        /// sees results from calls that succeeded at the COM level.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(81)))]
        int Connect([System.Runtime.InteropServices.InAttribute()] int UID);
        
        /// <summary>
        /// A void method maps to a native method that returns only an HRESULT. There is no value to
        /// check, and the only sign of failure is a thrown exception.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(82)))]
        void Close();
        
        /// <summary>
        /// Same void shape as Close: a failure shows up only as a thrown exception.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(83)))]
        void Disconnect();
        
        /// <summary>
        /// All three arguments are int and positional. Swapping channel and command still compiles
        /// and is passed as given, so argument order must follow the declaration exactly.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(84)))]
        int RecCtrl([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] int mode);
        
        /// <summary>
        /// Two ints, channel then mode. The same channel-first order runs through most per-channel
        /// methods below.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(85)))]
        int PlayLive([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int mode);
        
        /// <summary>
        /// timeDate is an [in] BSTR the marshaler allocates and frees around the call. By COM rules
        /// the callee does not own it and must copy anything it keeps. The string's format is not
        /// checked on the managed side.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(86)))]
        int Play([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string timeDate, [System.Runtime.InteropServices.InAttribute()] int mode);
        
        /// <summary>
        /// fileName crosses as an [in] BSTR, with the same allocate-and-free handling as timeDate
        /// in Play.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(87)))]
        int PlayFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName, [System.Runtime.InteropServices.InAttribute()] int mode);
        
        /// <summary>
        /// Three positional ints: command, speed, mode.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(88)))]
        int PlayControl([System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] int speed, [System.Runtime.InteropServices.InAttribute()] int mode);
        
        /// <summary>
        /// No arguments. The native method's only parameter is the int* retval the runtime reads
        /// this result from.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(89)))]
        int GetPlayStatus();
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(90)))]
        int GetPlaySpeed();
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(91)))]
        int GetFrameRate();
        
        /// <summary>
        /// Six ints in the order channel, pan, tilt, zoom, focus, iris. SetCameraPosition below
        /// takes the first five in the same order, so dropping iris from a call of this shape lines
        /// it up with that method.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(92)))]
        int CameraControl([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int pan, [System.Runtime.InteropServices.InAttribute()] int tilt, [System.Runtime.InteropServices.InAttribute()] int zoom, [System.Runtime.InteropServices.InAttribute()] int focus, [System.Runtime.InteropServices.InAttribute()] int iris);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(93)))]
        int SetCameraPosition([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int pan, [System.Runtime.InteropServices.InAttribute()] int tilt, [System.Runtime.InteropServices.InAttribute()] int zoom, [System.Runtime.InteropServices.InAttribute()] int focus);
        
        /// <summary>
        /// The four values set through SetCameraPosition come back here as a single int. How they
        /// are packed is not visible from this declaration.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(94)))]
        int GetCameraPosition([System.Runtime.InteropServices.InAttribute()] int channel);
        
        /// <summary>
        /// Four ints: channel, command, data, mode.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(95)))]
        int CameraOperation([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] int data, [System.Runtime.InteropServices.InAttribute()] int mode);
        
        /// <summary>
        /// Same channel, command, mode shape as RecCtrl, so a call written for one fits the other's
        /// signature with no compile error.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(96)))]
        int AlarmOperation([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] int mode);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(97)))]
        int GetAlarmStatus();
        
        /// <summary>
        /// This and the two status getters below each take only a channel and return one int
        /// through retval.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(98)))]
        int GetDeviceStatus([System.Runtime.InteropServices.InAttribute()] int channel);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(99)))]
        int GetRecCtrlStatus([System.Runtime.InteropServices.InAttribute()] int channel);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(100)))]
        int GetCameraOperationStatus([System.Runtime.InteropServices.InAttribute()] int channel);
        
        /// <summary>
        /// Two BSTR time strings, start then end, followed by type and mode. SearchEx at DispId 111
        /// has the identical parameter list, so switching a call between them changes only the
        /// DispId and slot used.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(101)))]
        int Search([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string startTimeDate, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string endTimeDate, [System.Runtime.InteropServices.InAttribute()] int type, [System.Runtime.InteropServices.InAttribute()] int mode);
        
        /// <summary>
        /// The native side returns a BSTR through retval. The marshaler turns it into a managed
        /// string and frees the BSTR, and a null BSTR arrives as null.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(102)))]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetFrameTime();
        
        /// <summary>
        /// Void with no arguments, like Close; only a failing HRESULT is reported.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(103)))]
        void ClearImage();
        
        /// <summary>
        /// Seven arguments in fixed order: channel, start and end BSTRs, dataType, eventType,
        /// fileName BSTR, mode. The two ints in the middle sit between string arguments, so a
        /// misplaced string does not compile, but swapping dataType and eventType does.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(104)))]
        int FtpGet([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string startTimeDate, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string endTimeDate, [System.Runtime.InteropServices.InAttribute()] int dataType, [System.Runtime.InteropServices.InAttribute()] int eventType, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName, [System.Runtime.InteropServices.InAttribute()] int mode);
        
        /// <summary>
        /// The FTP members from here to GetFtpTransByte take no arguments and return one int each
        /// through retval.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(105)))]
        int FtpCancel();
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(106)))]
        int FtpServerClose();
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(107)))]
        int GetFtpStatus();
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(108)))]
        int GetFtpTransRate();
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(109)))]
        int GetFtpTransByte();
        
        /// <summary>
        /// fileName crosses as an [in] BSTR. The int result is the retval value; a failed HRESULT
        /// throws instead.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(110)))]
        int SaveJpegImage([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName);
        
        /// <summary>
        /// Same parameters as Search, at DispId 111 and slot 49.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(111)))]
        int SearchEx([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string startTimeDate, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string endTimeDate, [System.Runtime.InteropServices.InAttribute()] int type, [System.Runtime.InteropServices.InAttribute()] int mode);
        
        /// <summary>
        /// A BSTR result marshaled to a managed string in the same way as GetFrameTime.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(112)))]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetDevTimeZone();
        
        /// <summary>
        /// This and GetWaitingFuncCount take no arguments and return one int each.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(113)))]
        int ClearWaitingFunc();
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(114)))]
        int GetWaitingFuncCount();
        
        /// <summary>
        /// Two ints in, a string out. maxCount is passed as given, and any limit on it is applied
        /// only on the native side.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(115)))]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetDeviceLog([System.Runtime.InteropServices.InAttribute()] int type, [System.Runtime.InteropServices.InAttribute()] int maxCount);
        
        /// <summary>
        /// No arguments; one int returned through retval.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(116)))]
        int GetDevCurrentInfo();
        
        /// <summary>
        /// key goes out as an [in] BSTR and the result comes back as a BSTR turned into a managed
        /// string, so both directions carry string copies.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(117)))]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetInfoString([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string key);
        
        /// <summary>
        /// Takes 27 positional ints and strings: channel, the two time strings, mask, then four
        /// groups labelled a, b, c and d, each one sensitivity plus four corner coordinates (4 + 4
        /// x 5 = 24), then imageWidth, imageHeight and mode (27). Every argument after the strings
        /// is an int, so a group placed out of order compiles silently.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(118)))]
        int VmdSearchEx([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string startTimeDate, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string endTimeDate, [System.Runtime.InteropServices.InAttribute()] int mask, [System.Runtime.InteropServices.InAttribute()] int aSensitivity, [System.Runtime.InteropServices.InAttribute()] int axTopLeft, [System.Runtime.InteropServices.InAttribute()] int ayTopLeft, [System.Runtime.InteropServices.InAttribute()] int axBottomRight, [System.Runtime.InteropServices.InAttribute()] int ayBottomRight, [System.Runtime.InteropServices.InAttribute()] int bSensitivity, [System.Runtime.InteropServices.InAttribute()] int bxTopLeft, [System.Runtime.InteropServices.InAttribute()] int byTopLeft, [System.Runtime.InteropServices.InAttribute()] int bxBottomRight, [System.Runtime.InteropServices.InAttribute()] int byBottomRight, [System.Runtime.InteropServices.InAttribute()] int cSensitivity, [System.Runtime.InteropServices.InAttribute()] int cxTopLeft, [System.Runtime.InteropServices.InAttribute()] int cyTopLeft, [System.Runtime.InteropServices.InAttribute()] int cxBottomRight, [System.Runtime.InteropServices.InAttribute()] int cyBottomRight, [System.Runtime.InteropServices.InAttribute()] int dSensitivity, [System.Runtime.InteropServices.InAttribute()] int dxTopLeft, [System.Runtime.InteropServices.InAttribute()] int dyTopLeft, [System.Runtime.InteropServices.InAttribute()] int dxBottomRight, [System.Runtime.InteropServices.InAttribute()] int dyBottomRight, [System.Runtime.InteropServices.InAttribute()] int imageWidth, [System.Runtime.InteropServices.InAttribute()] int imageHeight, [System.Runtime.InteropServices.InAttribute()] int mode);
        
        /// <summary>
        /// No arguments; one int returned.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(119)))]
        int SearchCancel();
        
        /// <summary>
        /// Same timeDate BSTR as Play, followed by two ints, isDst then mode.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(120)))]
        int PlayControlByTime([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string timeDate, [System.Runtime.InteropServices.InAttribute()] int isDst, [System.Runtime.InteropServices.InAttribute()] int mode);
        
        /// <summary>
        /// One int returned for the resolution, through retval like the other no-argument getters.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(121)))]
        int GetImageResolution();
        
        /// <summary>
        /// Two ints, x before y.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(122)))]
        int DigitalZoomMove([System.Runtime.InteropServices.InAttribute()] int xPosition, [System.Runtime.InteropServices.InAttribute()] int yPosition);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(123)))]
        int GetDigitalZoomPosition();
        
        /// <summary>
        /// The IntelligentView members through DispId 131 come in pairs. Each setter takes type
        /// plus one value, and its getter takes only type and returns that value as an int.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(124)))]
        int SetIntelligentView([System.Runtime.InteropServices.InAttribute()] int type, [System.Runtime.InteropServices.InAttribute()] int command);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(125)))]
        int GetIntelligentView([System.Runtime.InteropServices.InAttribute()] int type);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(126)))]
        int SetIntelligentViewColor([System.Runtime.InteropServices.InAttribute()] int type, [System.Runtime.InteropServices.InAttribute()] int color);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(127)))]
        int GetIntelligentViewColor([System.Runtime.InteropServices.InAttribute()] int type);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(128)))]
        int SetIntelligentViewSize([System.Runtime.InteropServices.InAttribute()] int type, [System.Runtime.InteropServices.InAttribute()] int size);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(129)))]
        int GetIntelligentViewSize([System.Runtime.InteropServices.InAttribute()] int type);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(130)))]
        int SetIntelligentViewTrackTime([System.Runtime.InteropServices.InAttribute()] int type, [System.Runtime.InteropServices.InAttribute()] int time);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(131)))]
        int GetIntelligentViewTrackTime([System.Runtime.InteropServices.InAttribute()] int type);
        
        /// <summary>
        /// Eleven arguments, with two BSTRs: text third and font seventh. TitleOperationEx at
        /// DispId 165 takes the same eleven in the same order and adds transmissivity as a twelfth.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(132)))]
        int TitleOperation([System.Runtime.InteropServices.InAttribute()] int id, [System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string text, [System.Runtime.InteropServices.InAttribute()] int xPosition, [System.Runtime.InteropServices.InAttribute()] int yPosition, [System.Runtime.InteropServices.InAttribute()] int align, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string font, [System.Runtime.InteropServices.InAttribute()] int fontSize, [System.Runtime.InteropServices.InAttribute()] int foreColor, [System.Runtime.InteropServices.InAttribute()] int borderColor, [System.Runtime.InteropServices.InAttribute()] int style);
        
        /// <summary>
        /// Takes an id and returns a BSTR turned into a managed string, as GetFrameTime does.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(133)))]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetTitle([System.Runtime.InteropServices.InAttribute()] int id);
        
        /// <summary>
        /// Eight ints: id, command, color, size, then top-left x and y, then bottom-right x and y.
        /// BoxOperationEx at DispId 166 takes the same eight and adds transmissivity last.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(134)))]
        int BoxOperation([System.Runtime.InteropServices.InAttribute()] int id, [System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] int color, [System.Runtime.InteropServices.InAttribute()] int size, [System.Runtime.InteropServices.InAttribute()] int xTopLeft, [System.Runtime.InteropServices.InAttribute()] int yTopLeft, [System.Runtime.InteropServices.InAttribute()] int xBottomRight, [System.Runtime.InteropServices.InAttribute()] int yBottomRight);
        
        /// <summary>
        /// Five arguments, with fileName the only BSTR, in second place.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(135)))]
        int SaveFile([System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName, [System.Runtime.InteropServices.InAttribute()] int formatType, [System.Runtime.InteropServices.InAttribute()] int audioEnable, [System.Runtime.InteropServices.InAttribute()] int splitInterval);
        
        /// <summary>
        /// MarshalAs Interface returns the native IPicture pointer wrapped in a runtime callable
        /// wrapper, and a null pointer arrives as null. The wrapper holds a COM reference until it
        /// is released with Marshal.ReleaseComObject or finalized.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(136)))]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        stdole.IPicture GetJpegImage();
        
        /// <summary>
        /// Same BSTR fileName shape as SaveJpegImage, at DispId 137 and slot 75.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(137)))]
        int SaveBitmapImage([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName);
        
        /// <summary>
        /// Returns an IPicture wrapper, with the same reference ownership as GetJpegImage.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(138)))]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        stdole.IPicture GetBitmapImage();
        
        /// <summary>
        /// One int command; one int result.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(139)))]
        int AudioSend([System.Runtime.InteropServices.InAttribute()] int command);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(140)))]
        int GetAudioSendStatus();
        
        /// <summary>
        /// Takes a position together with imageWidth and imageHeight, the same pairing seen in
        /// VmdSearchEx and SetFCropPos.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(141)))]
        int CameraCentering([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int xPosition, [System.Runtime.InteropServices.InAttribute()] int yPosition, [System.Runtime.InteropServices.InAttribute()] int imageWidth, [System.Runtime.InteropServices.InAttribute()] int imageHeight);
        
        /// <summary>
        /// Three ints: channel, alarmTermNo, command. GetCameraAuxStatus below takes the first two
        /// of them in the same order.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(142)))]
        int CameraAuxControl([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int alarmTermNo, [System.Runtime.InteropServices.InAttribute()] int command);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(143)))]
        int GetCameraAuxStatus([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int alarmTermNo);
        
        /// <summary>
        /// No arguments; one int returned.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(144)))]
        int MultiSyncPause();
        
        /// <summary>
        /// A BSTR time followed by isDst, the same shape as SetCameraTime at DispId 149.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(145)))]
        int MultiSyncTime([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string syncTime, [System.Runtime.InteropServices.InAttribute()] int isDst);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(146)))]
        int GetPicturePosition();
        
        /// <summary>
        /// Ten arguments, with two BSTRs, fileName and fileList, in second and third place. The
        /// remaining seven ints run format, width, height, audioMode, splitInterval,
        /// refreshInterval, videoQuality.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(147)))]
        int ConvertFile([System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileList, [System.Runtime.InteropServices.InAttribute()] int format, [System.Runtime.InteropServices.InAttribute()] int width, [System.Runtime.InteropServices.InAttribute()] int height, [System.Runtime.InteropServices.InAttribute()] int audioMode, [System.Runtime.InteropServices.InAttribute()] int splitInterval, [System.Runtime.InteropServices.InAttribute()] int refreshInterval, [System.Runtime.InteropServices.InAttribute()] int videoQuality);
        
        /// <summary>
        /// Four ints: channel, command, streamType, streamNo. SetInternetModeCam at DispId 168 has
        /// the same shape.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(148)))]
        int SetMultiAutoStMode([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] int streamType, [System.Runtime.InteropServices.InAttribute()] int streamNo);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(149)))]
        int SetCameraTime([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string timeDate, [System.Runtime.InteropServices.InAttribute()] int isDst);
        
        /// <summary>
        /// id is a string here, unlike the int ids taken by the overlay methods.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(150)))]
        int SetPersonalID([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string id);
        
        /// <summary>
        /// Returns an int. GetFileInfoEx at DispId 185 takes an extra infoId and returns a string
        /// instead.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(151)))]
        int GetFileInfo([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName);
        
        /// <summary>
        /// Three arguments: fileName BSTR, type int, value BSTR.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(152)))]
        int SetFileInfo([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName, [System.Runtime.InteropServices.InAttribute()] int type, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string value);
        
        /// <summary>
        /// The parameter names use underscores, unlike the rest of the interface. Names do not
        /// affect the vtable call, only argument order does.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(153)))]
        int SetCorrectDistortionParam([System.Runtime.InteropServices.InAttribute()] int zoom_r, [System.Runtime.InteropServices.InAttribute()] int focus_length);
        
        /// <summary>
        /// Two ints, x before y.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(154)))]
        int DistortionAdjust([System.Runtime.InteropServices.InAttribute()] int x, [System.Runtime.InteropServices.InAttribute()] int y);
        
        /// <summary>
        /// command int, then a fileName BSTR.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(155)))]
        int DetectAlteration([System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(156)))]
        int SetFtpPermissionCam([System.Runtime.InteropServices.InAttribute()] int command);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(157)))]
        int FtpGetFileList([System.Runtime.InteropServices.InAttribute()] int imageType);
        
        /// <summary>
        /// Two BSTR file names, source first and destination second, then mode. Both strings are
        /// freed by the marshaler after the call.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(158)))]
        int FtpGetCam([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string srcFileName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string distFileName, [System.Runtime.InteropServices.InAttribute()] int mode);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(159)))]
        int FtpDeleteCamFile([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName);
        
        /// <summary>
        /// DispId 160 is the last in the contiguous run, at slot 98.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(160)))]
        int FtpDeleteCam(int imageType);
        
        /// <summary>
        /// The DispId jumps from 160 to 163, but the slot is 99, right after FtpDeleteCam. From
        /// here on the slot no longer equals DispId minus 62.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(163)))]
        int CameraLEDControl([System.Runtime.InteropServices.InAttribute()] int command);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(165)))]
        int TitleOperationEx([System.Runtime.InteropServices.InAttribute()] int id, [System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string text, [System.Runtime.InteropServices.InAttribute()] int xPosition, [System.Runtime.InteropServices.InAttribute()] int yPosition, [System.Runtime.InteropServices.InAttribute()] int align, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string font, [System.Runtime.InteropServices.InAttribute()] int fontSize, [System.Runtime.InteropServices.InAttribute()] int foreColor, [System.Runtime.InteropServices.InAttribute()] int borderColor, [System.Runtime.InteropServices.InAttribute()] int style, [System.Runtime.InteropServices.InAttribute()] int transmissivity);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(166)))]
        int BoxOperationEx([System.Runtime.InteropServices.InAttribute()] int id, [System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] int color, [System.Runtime.InteropServices.InAttribute()] int size, [System.Runtime.InteropServices.InAttribute()] int xTopLeft, [System.Runtime.InteropServices.InAttribute()] int yTopLeft, [System.Runtime.InteropServices.InAttribute()] int xBottomRight, [System.Runtime.InteropServices.InAttribute()] int yBottomRight, [System.Runtime.InteropServices.InAttribute()] int transmissivity);
        
        /// <summary>
        /// Seven arguments, with fileName the only BSTR. transmissivity comes last here, as in the
        /// other Ex overlay methods.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(167)))]
        int BitmapOperationEx([System.Runtime.InteropServices.InAttribute()] int id, [System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName, [System.Runtime.InteropServices.InAttribute()] int xPosition, [System.Runtime.InteropServices.InAttribute()] int yPosition, [System.Runtime.InteropServices.InAttribute()] int maskColor, [System.Runtime.InteropServices.InAttribute()] int transmissivity);
        
        /// <summary>
        /// Same four-int shape as SetMultiAutoStMode, at slot 103.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(168)))]
        int SetInternetModeCam([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int command, [System.Runtime.InteropServices.InAttribute()] int streamType, [System.Runtime.InteropServices.InAttribute()] int streamNo);
        
        /// <summary>
        /// The DispId jumps from 168 to 173, while the slot goes from 103 to 104.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(173)))]
        int GetLoginStatus();
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(174)))]
        int GetUIDInfo();
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(175)))]
        int GetSIDInfo();
        
        /// <summary>
        /// Three BSTRs: start time, end time, then fileName. All three are freed by the marshaler
        /// once the call returns.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(176)))]
        int GetStatisticsData([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string startTimeDate, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string endTimeDate, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName);
        
        /// <summary>
        /// No arguments; one int returned through retval.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(177)))]
        int DevRestart();
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(178)))]
        int SetUIDPriority([System.Runtime.InteropServices.InAttribute()] int command);
        
        /// <summary>
        /// The DispId jumps from 178 to 185; the slot is 110. From here to the end, the slot equals
        /// DispId minus 75.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(185)))]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string GetFileInfoEx([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string fileName, [System.Runtime.InteropServices.InAttribute()] int infoId);
        
        /// <summary>
        /// Four ints: crop width and height, then image width and height.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(186)))]
        int SetFCropSize([System.Runtime.InteropServices.InAttribute()] int cropWidth, [System.Runtime.InteropServices.InAttribute()] int cropHeight, [System.Runtime.InteropServices.InAttribute()] int imageWidth, [System.Runtime.InteropServices.InAttribute()] int imageHeight);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(187)))]
        int GetFCropSize();
        
        /// <summary>
        /// cropID first, then x and y, then imageWidth and imageHeight. GetFCropPos, SetFCropZoom
        /// and GetFCropZoom also take cropID first.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(188)))]
        int SetFCropPos([System.Runtime.InteropServices.InAttribute()] int cropID, [System.Runtime.InteropServices.InAttribute()] int xPos, [System.Runtime.InteropServices.InAttribute()] int yPos, [System.Runtime.InteropServices.InAttribute()] int imageWidth, [System.Runtime.InteropServices.InAttribute()] int imageHeight);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(189)))]
        int GetFCropPos([System.Runtime.InteropServices.InAttribute()] int cropID);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(190)))]
        int SetFCropZoom([System.Runtime.InteropServices.InAttribute()] int cropID, [System.Runtime.InteropServices.InAttribute()] int zoom);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(191)))]
        int GetFCropZoom([System.Runtime.InteropServices.InAttribute()] int cropID);
        
        /// <summary>
        /// Three ints: adjustAngle, viewAngle, upDown. GetFPanoramaAngle returns one int for them.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(192)))]
        int SetFPanoramaAngle([System.Runtime.InteropServices.InAttribute()] int adjustAngle, [System.Runtime.InteropServices.InAttribute()] int viewAngle, [System.Runtime.InteropServices.InAttribute()] int upDown);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(193)))]
        int GetFPanoramaAngle();
        
        /// <summary>
        /// Three ints: startAngle, viewAngle, centerAngle. The order differs from
        /// SetFPanoramaAngle, though both take three ints.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(194)))]
        int SetFWPanoramaAngle([System.Runtime.InteropServices.InAttribute()] int startAngle, [System.Runtime.InteropServices.InAttribute()] int viewAngle, [System.Runtime.InteropServices.InAttribute()] int centerAngle);
        
        [System.Runtime.InteropServices.DispIdAttribute(((int)(195)))]
        int GetFWPanoramaAngle();
        
        /// <summary>
        /// Two ints, channel then imageMode.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(196)))]
        int CamSnapShot([System.Runtime.InteropServices.InAttribute()] int channel, [System.Runtime.InteropServices.InAttribute()] int imageMode);
        
        /// <summary>
        /// The last slot, 122. A member added after it is the only kind of addition that leaves
        /// every existing slot in place.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(((int)(197)))]
        int CameraShutterControl([System.Runtime.InteropServices.InAttribute()] int command);
    }
}
