/*
 * Wraps a COM control, identified by the class id below, as a Windows Forms control. Each public
 * method checks that the typed interface is attached, then passes its arguments and return value
 * through unchanged. AxHost runs the life cycle: it calls AttachInterfaces to fill ocx, then
 * CreateSink connects the event sink, and DetachSink later disconnects it. When no COM object can
 * be obtained, AttachInterfaces puts a DVRControlXStandIn instance in ocx, so the forwarding
 * methods behave the same either way. CreateHandle and SetVisibleCore absorb the exceptions a host
 * without ActiveX support throws.
 */
namespace AxDVRControlXLib {
    /// <summary>
    /// The class id here and the string passed to the base constructor must name the same control,
    /// because AxHost creates the COM object from the constructor's value; DesignTimeVisible lets
    /// the forms designer show the control.
    /// </summary>
    [
        System.Windows.Forms.AxHost.ClsidAttribute("{1058f3b1-159a-49e9-8c27-0c6a17629d57}"),
        System.ComponentModel.DesignTimeVisible(true)
    ]
    public class AxDVRControlX : System.Windows.Forms.AxHost {
        
        /// <summary>
        /// Typed view of the attached control, and the field every method's guard checks; it is
        /// null until AttachInterfaces runs and non-null after it.
        /// </summary>
        private DVRControlXLib._DDVRControlX ocx;
        
        /// <summary>
        /// Event sink handed to the connection point; it is created in CreateSink and this field
        /// holds it for as long as the connection lasts.
        /// </summary>
        private AxDVRControlXEventMulticaster eventMulticaster;
        
        /// <summary>
        /// Subscription handle that DetachSink needs in order to disconnect; it stays null if
        /// CreateSink fails before assigning it.
        /// </summary>
        private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;
        
        public AxDVRControlX() : 
        base("1058f3b1-159a-49e9-8c27-0c6a17629d57") {
            // Registers AboutBox as the handler AxHost calls for its about-box request, so that
            // request passes through the same null guard as the other methods.
            this.SetAboutBoxDelegate(new System.Windows.Forms.AxHost.AboutBoxDelegate(this.AboutBox));
        }
        
        /// <summary>
        /// Throws InvalidActiveXStateException with MethodInvoke when called before interfaces are
        /// attached, the guard every method below repeats; the method's own name goes into the
        /// exception so it shows which call came too early.
        /// </summary>
        public virtual void AboutBox() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AboutBox", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.AboutBox();
        }
        
        /// <summary>
        /// Forwards all seven arguments in order and returns the control's short result unchanged;
        /// nothing is checked here, so null strings or a negative port or channel reach the control
        /// as given.
        /// </summary>
        public virtual short SetupDevice(string strDVRIP, int lDVRPort, string sUsername, string sPass, int lChannel, byte streamType, string vendor) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetupDevice", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.SetupDevice(strDVRIP, lDVRPort, sUsername, sPass, lChannel, streamType, vendor);
        }
        
        /// <summary>
        /// The result is whatever the control reports; this class tracks no play state, so starting
        /// twice or stopping without a start is handled entirely by the control.
        /// </summary>
        public virtual bool StartLivePlay() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StartLivePlay", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.StartLivePlay();
        }
        
        public virtual bool StopLivePlay() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StopLivePlay", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.StopLivePlay();
        }
        
        /// <summary>
        /// Both ulong times go through with no check that stopTime follows startTime;
        /// GetPlaybackTime, GetDeviceTime and GetLatestPlaybackTimeAvailable return uint, so a
        /// caller mixing them must convert between the widths.
        /// </summary>
        public virtual bool PlaybackByTime(ulong startTime, ulong stopTime) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PlaybackByTime", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.PlaybackByTime(startTime, stopTime);
        }
        
        public virtual bool Logout() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Logout", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.Logout();
        }
        
        /// <summary>
        /// Forwarded like StartLivePlay; callers can ask SupportsZeroChannel first, but this method
        /// does not consult it.
        /// </summary>
        public virtual bool StartZeroLivePlay() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StartZeroLivePlay", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.StartZeroLivePlay();
        }
        
        /// <summary>
        /// The playback controls from here to PlaybackSpeedDown take no arguments, and any rule
        /// about their order, such as pause before resume, is enforced by the control alone.
        /// </summary>
        public virtual bool PlaybackStop() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PlaybackStop", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.PlaybackStop();
        }
        
        public virtual bool PlaybackPause() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PlaybackPause", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.PlaybackPause();
        }
        
        public virtual bool PlaybackResume() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PlaybackResume", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.PlaybackResume();
        }
        
        public virtual bool PlaybackForward() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PlaybackForward", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.PlaybackForward();
        }
        
        public virtual bool PlaybackBackwards() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PlaybackBackwards", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.PlaybackBackwards();
        }
        
        public virtual bool PlaybackSpeedUp() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PlaybackSpeedUp", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.PlaybackSpeedUp();
        }
        
        public virtual bool PlaybackSpeedDown() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PlaybackSpeedDown", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.PlaybackSpeedDown();
        }
        
        /// <summary>
        /// Returns the control's string as is; basePath is forwarded without checking that it is
        /// non-null or exists.
        /// </summary>
        public virtual string StartRecord(string basePath) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StartRecord", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.StartRecord(basePath);
        }
        
        public virtual bool StopRecord() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StopRecord", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.StopRecord();
        }
        
        /// <summary>
        /// Same forwarding as PlaybackByTime plus basePath; progress is read separately through
        /// GetDownloadProgress and StopDownload ends the transfer, all against the same ocx.
        /// </summary>
        public virtual string DownloadByTime(ulong startTime, ulong stopTime, string basePath) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DownloadByTime", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.DownloadByTime(startTime, stopTime, basePath);
        }
        
        public virtual bool StopDownload() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StopDownload", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.StopDownload();
        }
        
        /// <summary>
        /// Returns the control's short value with no scaling or clamping applied here.
        /// </summary>
        public virtual short GetDownloadProgress() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetDownloadProgress", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.GetDownloadProgress();
        }
        
        public virtual uint GetDeviceTime() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetDeviceTime", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.GetDeviceTime();
        }

        public virtual bool OpenSound() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("OpenSound", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.OpenSound();
        }
        
        public virtual bool CloseSound() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CloseSound", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CloseSound();
        }
        
        /// <summary>
        /// PTZCtrlStart and PTZCtrlStop take the same pair of shorts and pass them straight
        /// through, so the meaning of the command and speed codes is defined by the control.
        /// </summary>
        public virtual bool PTZCtrlStart(short ptzCmd, short speed) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PTZCtrlStart", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.PTZCtrlStart(ptzCmd, speed);
        }
        
        public virtual bool PTZCtrlStop(short ptzCmd, short speed) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PTZCtrlStop", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.PTZCtrlStop(ptzCmd, speed);
        }
        
        /// <summary>
        /// The preset number is passed unchanged with no range check, as in PTZCtrlSetPreset.
        /// </summary>
        public virtual bool PTZCtrlGotoPreset(short preset) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PTZCtrlGotoPreset", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.PTZCtrlGotoPreset(preset);
        }
        
        public virtual bool PTZCtrlSetPreset(short preset) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PTZCtrlSetPreset", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.PTZCtrlSetPreset(preset);
        }
        
        public virtual bool StartTalk() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StartTalk", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.StartTalk();
        }
        
        public virtual bool StopTalk() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StopTalk", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.StopTalk();
        }
        
        public virtual int GetNumChannels() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetNumChannels", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.GetNumChannels();
        }
        
        /// <summary>
        /// Takes channel and stream type in the same form as SetupDevice; GetNumChannels can help a
        /// caller choose lChannel, but this method does not check against it.
        /// </summary>
        public virtual bool SelectChannel(int lChannel, byte streamType) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SelectChannel", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.SelectChannel(lChannel, streamType);
        }
        
        public virtual string GetDeviceVendor() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetDeviceVendor", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.GetDeviceVendor();
        }
        
        public virtual uint GetPlaybackTime() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetPlaybackTime", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.GetPlaybackTime();
        }
        
        public virtual uint GetLatestPlaybackTimeAvailable() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetLatestPlaybackTimeAvailable", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.GetLatestPlaybackTimeAvailable();
        }
        
        /// <summary>
        /// Both capability queries ask the control on every call; no result is cached in this
        /// class.
        /// </summary>
        public virtual bool SupportsZeroChannel() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SupportsZeroChannel", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.SupportsZeroChannel();
        }
        
        public virtual bool SupportsExtraStreamRecording() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SupportsExtraStreamRecording", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.SupportsExtraStreamRecording();
        }
        
        /// <summary>
        /// The multicaster must exist before the cookie, which connects it to the control's event
        /// source for _DDVRControlXEvents. Any exception, including one from an object that offers
        /// no such connection point, is swallowed, so the control keeps working without events and
        /// cookie stays unset.
        /// </summary>
        protected override void CreateSink() {
            try {
                this.eventMulticaster = new AxDVRControlXEventMulticaster(this);
                // ConnectionPointCookie needs ocx already set; AxHost calls AttachInterfaces
                // before CreateSink, which provides it.
                this.cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(DVRControlXLib._DDVRControlXEvents));
            }
            catch (System.Exception ) {
            }
        }
        
        protected override void DetachSink() {
            try {
                // If CreateSink never assigned cookie, this call on null throws and is caught, so
                // teardown goes on either way.
                this.cookie.Disconnect();
            }
            catch (System.Exception ) {
            }
        }
        
        protected override void AttachInterfaces() {
            try {
                // A null from GetOcx casts to null, and a failed cast is caught, so both cases
                // leave ocx null for the check below.
                this.ocx = ((DVRControlXLib._DDVRControlX)(this.GetOcx()));
            }
            catch (System.Exception ) {
            }
            // Where no COM object is attached (Mono creates none), the stand-in of stubs/video takes
            // its place.
            if ((this.ocx == null)) {
                // From here on ocx is non-null, so the public methods' guards fire only for calls
                // made before attachment.
                this.ocx = new DVRControlXLib.DVRControlXStandIn();
            }
        }
        
        /// <summary>
        /// Mono's AxHost creates no ActiveX control off Windows: its CreateHandle throws
        /// NotSupportedException and its SetVisibleCore NotImplementedException. The control then
        /// attaches as on Windows, and stays a blank pane with no window of its own.
        /// </summary>
        protected override void CreateHandle() {
            // Where ActiveX is supported, the base creates the window and the control, and AxHost
            // attaches interfaces in its usual order.
            try {
                base.CreateHandle();
            }
            catch (System.NotSupportedException) {
                // The check keeps an ocx attached earlier from being replaced; only
                // NotSupportedException is caught here, and any other exception from the base
                // still propagates.
                if ((this.ocx == null)) {
                    this.AttachInterfaces();
                }
            }
        }
        
        /// <summary>
        /// Only NotImplementedException is swallowed, in which case the requested visibility is not
        /// applied by the base; other exceptions still propagate.
        /// </summary>
        protected override void SetVisibleCore(bool value) {
            try {
                base.SetVisibleCore(value);
            }
            catch (System.NotImplementedException) {
            }
        }
        
    }
    
    /// <summary>
    /// With no class interface generated, COM sees this object only through the interfaces it
    /// implements, so the connection point reaches it as _DDVRControlXEvents.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class AxDVRControlXEventMulticaster : DVRControlXLib._DDVRControlXEvents {
        
        /// <summary>
        /// Back-reference to the wrapping control, assigned once in the constructor below.
        /// </summary>
        private AxDVRControlX parent;
        
        public AxDVRControlXEventMulticaster(AxDVRControlX parent) {
            this.parent = parent;
        }
    }
}
