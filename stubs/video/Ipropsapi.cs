// Stand-in for the ipropsapi ActiveX control (DrareRix.IipropsapiCtrl), the video pane of the
// recorders of type 3 (CtrlVidPan in LorviVel, AllaDor3Pan in LOG-EV1Pop). This machine has
// neither the control nor the recorder, so AxDrareRix.AxipropsapiCtrl takes this class where no
// COM object is attached. It draws nothing. It keeps the recorder and camera it is told and
// answers the time of the frame it would show from the clock: live, now; in playback, the start
// it was given plus the time played since, until Close stops it. Compiled into DrareRix.
using System;
using System.Globalization;
using System.Text.RegularExpressions;

namespace DrareRix
{
    /// <summary>
    /// Imitates the control's session and frame clock. Open takes the next number from a counter
    /// shared by every instance as its UID, and Connect accepts only that nonzero number. Play
    /// splits the text on non-digits and needs exactly six numbers for the start time. It clears
    /// the banked time and starts timing in UTC. Parar adds the running span to reproducido and
    /// stops timing, so after Close or PlayLive the playback position stays at the start plus the
    /// banked time, in whole seconds. GetFrameTime gives local time while live, "" if no playback
    /// time has run, and otherwise that position.
    /// </summary>
    public class ipropsapiStandIn : IipropsapiCtrl
    {
        /// <summary>Frame times go out as "2014/09/10 19:12:30", the form the viewers read.</summary>
        const string FormatoFotograma = "yyyy/MM/dd HH:mm:ss";

        static int ultimaSesion;

        int sesion;
        int canal;
        bool vivo;
        DateTime desde;
        DateTime? inicio;
        TimeSpan reproducido;

        public string IPAddr { get; set; }
        public int HttpPort { get; set; }
        public string UserName { get; set; }
        public string Password { get; set; }
        public int DeviceType { get; set; }

        /// <summary>The session that Open gives and Connect takes (0 before Open).</summary>
        public int UID
        {
            get { return sesion; }
        }

        public int Open()
        {
            sesion = ++ultimaSesion;
            return 0;
        }

        public int Connect(int UID)
        {
            return UID == sesion && sesion != 0 ? 0 : -1;
        }

        public void Close()
        {
            Parar();
            vivo = false;
        }

        public int PlayLive(int channel, int mode)
        {
            Parar();
            canal = channel;
            vivo = true;
            return 0;
        }

        /// <summary>
        /// Plays camera channel from timeDate, year to second in that order whatever the
        /// separators ("2014/09/10 19:12:30").
        /// </summary>
        public int Play(int channel, string timeDate, int mode)
        {
            string[] campos = Regex.Split(timeDate.Trim(), @"\D+");
            if (campos.Length != 6)
            {
                return -1;
            }
            canal = channel;
            vivo = false;
            desde = DateTime.ParseExact(string.Join(" ", campos), "yyyy M d H m s", CultureInfo.InvariantCulture);
            reproducido = TimeSpan.Zero;
            inicio = DateTime.UtcNow;
            return 0;
        }

        /// <summary>The time of the frame shown, or "" with nothing shown.</summary>
        public string GetFrameTime()
        {
            if (vivo)
            {
                return DateTime.Now.ToString(FormatoFotograma, CultureInfo.InvariantCulture);
            }
            if (inicio == null && reproducido == TimeSpan.Zero)
            {
                return "";
            }
            return Posicion().ToString(FormatoFotograma, CultureInfo.InvariantCulture);
        }

        public void ClearImage()
        {
        }

        DateTime Posicion()
        {
            TimeSpan tiempo = reproducido + (inicio == null ? TimeSpan.Zero : DateTime.UtcNow - inicio.Value);
            return desde.AddSeconds(Math.Floor(tiempo.TotalSeconds));
        }

        void Parar()
        {
            if (inicio != null)
            {
                reproducido += DateTime.UtcNow - inicio.Value;
                inicio = null;
            }
        }

        public void Disconnect() { throw new NotImplementedException(); }
        public int RecCtrl(int channel, int command, int mode) { throw new NotImplementedException(); }
        public int PlayFile(string fileName, int mode) { throw new NotImplementedException(); }
        public int PlayControl(int command, int speed, int mode) { throw new NotImplementedException(); }
        public int GetPlayStatus() { throw new NotImplementedException(); }
        public int GetPlaySpeed() { throw new NotImplementedException(); }
        public int GetFrameRate() { throw new NotImplementedException(); }
        public int CameraControl(int channel, int pan, int tilt, int zoom, int focus, int iris) { throw new NotImplementedException(); }
        public int SetCameraPosition(int channel, int pan, int tilt, int zoom, int focus) { throw new NotImplementedException(); }
        public int GetCameraPosition(int channel) { throw new NotImplementedException(); }
        public int CameraOperation(int channel, int command, int data, int mode) { throw new NotImplementedException(); }
        public int AlarmOperation(int channel, int command, int mode) { throw new NotImplementedException(); }
        public int GetAlarmStatus() { throw new NotImplementedException(); }
        public int GetDeviceStatus(int channel) { throw new NotImplementedException(); }
        public int GetRecCtrlStatus(int channel) { throw new NotImplementedException(); }
        public int GetCameraOperationStatus(int channel) { throw new NotImplementedException(); }
        public int Search(int channel, string startTimeDate, string endTimeDate, int type, int mode) { throw new NotImplementedException(); }
        public int FtpGet(int channel, string startTimeDate, string endTimeDate, int dataType, int eventType, string fileName, int mode) { throw new NotImplementedException(); }
        public int FtpCancel() { throw new NotImplementedException(); }
        public int FtpServerClose() { throw new NotImplementedException(); }
        public int GetFtpStatus() { throw new NotImplementedException(); }
        public int GetFtpTransRate() { throw new NotImplementedException(); }
        public int GetFtpTransByte() { throw new NotImplementedException(); }
        public int SaveJpegImage(string fileName) { throw new NotImplementedException(); }
        public int SearchEx(int channel, string startTimeDate, string endTimeDate, int type, int mode) { throw new NotImplementedException(); }
        public string GetDevTimeZone() { throw new NotImplementedException(); }
        public int ClearWaitingFunc() { throw new NotImplementedException(); }
        public int GetWaitingFuncCount() { throw new NotImplementedException(); }
        public string GetDeviceLog(int type, int maxCount) { throw new NotImplementedException(); }
        public int GetDevCurrentInfo() { throw new NotImplementedException(); }
        public string GetInfoString(string key) { throw new NotImplementedException(); }
        public int VmdSearchEx(int channel, string startTimeDate, string endTimeDate, int mask, int aSensitivity, int axTopLeft, int ayTopLeft, int axBottomRight, int ayBottomRight, int bSensitivity, int bxTopLeft, int byTopLeft, int bxBottomRight, int byBottomRight, int cSensitivity, int cxTopLeft, int cyTopLeft, int cxBottomRight, int cyBottomRight, int dSensitivity, int dxTopLeft, int dyTopLeft, int dxBottomRight, int dyBottomRight, int imageWidth, int imageHeight, int mode) { throw new NotImplementedException(); }
        public int SearchCancel() { throw new NotImplementedException(); }
        public int PlayControlByTime(string timeDate, int isDst, int mode) { throw new NotImplementedException(); }
        public int GetImageResolution() { throw new NotImplementedException(); }
        public int DigitalZoomMove(int xPosition, int yPosition) { throw new NotImplementedException(); }
        public int GetDigitalZoomPosition() { throw new NotImplementedException(); }
        public int SetIntelligentView(int type, int command) { throw new NotImplementedException(); }
        public int GetIntelligentView(int type) { throw new NotImplementedException(); }
        public int SetIntelligentViewColor(int type, int color) { throw new NotImplementedException(); }
        public int GetIntelligentViewColor(int type) { throw new NotImplementedException(); }
        public int SetIntelligentViewSize(int type, int size) { throw new NotImplementedException(); }
        public int GetIntelligentViewSize(int type) { throw new NotImplementedException(); }
        public int SetIntelligentViewTrackTime(int type, int time) { throw new NotImplementedException(); }
        public int GetIntelligentViewTrackTime(int type) { throw new NotImplementedException(); }
        public int TitleOperation(int id, int command, string text, int xPosition, int yPosition, int align, string font, int fontSize, int foreColor, int borderColor, int style) { throw new NotImplementedException(); }
        public string GetTitle(int id) { throw new NotImplementedException(); }
        public int BoxOperation(int id, int command, int color, int size, int xTopLeft, int yTopLeft, int xBottomRight, int yBottomRight) { throw new NotImplementedException(); }
        public int SaveFile(int command, string fileName, int formatType, int audioEnable, int splitInterval) { throw new NotImplementedException(); }
        public stdole.IPicture GetJpegImage() { throw new NotImplementedException(); }
        public int SaveBitmapImage(string fileName) { throw new NotImplementedException(); }
        public stdole.IPicture GetBitmapImage() { throw new NotImplementedException(); }
        public int AudioSend(int command) { throw new NotImplementedException(); }
        public int GetAudioSendStatus() { throw new NotImplementedException(); }
        public int CameraCentering(int channel, int xPosition, int yPosition, int imageWidth, int imageHeight) { throw new NotImplementedException(); }
        public int CameraAuxControl(int channel, int alarmTermNo, int command) { throw new NotImplementedException(); }
        public int GetCameraAuxStatus(int channel, int alarmTermNo) { throw new NotImplementedException(); }
        public int MultiSyncPause() { throw new NotImplementedException(); }
        public int MultiSyncTime(string syncTime, int isDst) { throw new NotImplementedException(); }
        public int GetPicturePosition() { throw new NotImplementedException(); }
        public int ConvertFile(int command, string fileName, string fileList, int format, int width, int height, int audioMode, int splitInterval, int refreshInterval, int videoQuality) { throw new NotImplementedException(); }
        public int SetMultiAutoStMode(int channel, int command, int streamType, int streamNo) { throw new NotImplementedException(); }
        public int SetCameraTime(string timeDate, int isDst) { throw new NotImplementedException(); }
        public int SetPersonalID(string id) { throw new NotImplementedException(); }
        public int GetFileInfo(string fileName) { throw new NotImplementedException(); }
        public int SetFileInfo(string fileName, int type, string value) { throw new NotImplementedException(); }
        public int SetCorrectDistortionParam(int zoom_r, int focus_length) { throw new NotImplementedException(); }
        public int DistortionAdjust(int x, int y) { throw new NotImplementedException(); }
        public int DetectAlteration(int command, string fileName) { throw new NotImplementedException(); }
        public int SetFtpPermissionCam(int command) { throw new NotImplementedException(); }
        public int FtpGetFileList(int imageType) { throw new NotImplementedException(); }
        public int FtpGetCam(string srcFileName, string distFileName, int mode) { throw new NotImplementedException(); }
        public int FtpDeleteCamFile(string fileName) { throw new NotImplementedException(); }
        public int FtpDeleteCam(int imageType) { throw new NotImplementedException(); }
        public int CameraLEDControl(int command) { throw new NotImplementedException(); }
        public int TitleOperationEx(int id, int command, string text, int xPosition, int yPosition, int align, string font, int fontSize, int foreColor, int borderColor, int style, int transmissivity) { throw new NotImplementedException(); }
        public int BoxOperationEx(int id, int command, int color, int size, int xTopLeft, int yTopLeft, int xBottomRight, int yBottomRight, int transmissivity) { throw new NotImplementedException(); }
        public int BitmapOperationEx(int id, int command, string fileName, int xPosition, int yPosition, int maskColor, int transmissivity) { throw new NotImplementedException(); }
        public int SetInternetModeCam(int channel, int command, int streamType, int streamNo) { throw new NotImplementedException(); }
        public int GetLoginStatus() { throw new NotImplementedException(); }
        public int GetUIDInfo() { throw new NotImplementedException(); }
        public int GetSIDInfo() { throw new NotImplementedException(); }
        public int GetStatisticsData(string startTimeDate, string endTimeDate, string fileName) { throw new NotImplementedException(); }
        public int DevRestart() { throw new NotImplementedException(); }
        public int SetUIDPriority(int command) { throw new NotImplementedException(); }
        public string GetFileInfoEx(string fileName, int infoId) { throw new NotImplementedException(); }
        public int SetFCropSize(int cropWidth, int cropHeight, int imageWidth, int imageHeight) { throw new NotImplementedException(); }
        public int GetFCropSize() { throw new NotImplementedException(); }
        public int SetFCropPos(int cropID, int xPos, int yPos, int imageWidth, int imageHeight) { throw new NotImplementedException(); }
        public int GetFCropPos(int cropID) { throw new NotImplementedException(); }
        public int SetFCropZoom(int cropID, int zoom) { throw new NotImplementedException(); }
        public int GetFCropZoom(int cropID) { throw new NotImplementedException(); }
        public int SetFPanoramaAngle(int adjustAngle, int viewAngle, int upDown) { throw new NotImplementedException(); }
        public int GetFPanoramaAngle() { throw new NotImplementedException(); }
        public int SetFWPanoramaAngle(int startAngle, int viewAngle, int centerAngle) { throw new NotImplementedException(); }
        public int GetFWPanoramaAngle() { throw new NotImplementedException(); }
        public int CamSnapShot(int channel, int imageMode) { throw new NotImplementedException(); }
        public int CameraShutterControl(int command) { throw new NotImplementedException(); }
    }
}
