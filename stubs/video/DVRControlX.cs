// Stand-in for the DVRControlX ActiveX control (DVRControlXLib._DDVRControlX), the video pane of
// the recorders of types 4-7 (CtrlVidVisio in LorviVel, AllaDor3Vis in LOG-EV1Pop). This machine
// has neither the control nor the recorder, so AxDVRControlXLib.AxDVRControlX takes this class
// where no COM object is attached. It draws nothing. It keeps the device and channel it is set
// up with and answers the times from the clock: the device's clock is this machine's, and a
// playback runs from its start time at the clock's pace and stays at its stop time. Times are
// seconds since 1970. Compiled into AxDVRControlXLib.
using System;

namespace DVRControlXLib
{
    public class DVRControlXStandIn : _DDVRControlX
    {
        static readonly DateTime Origen = new DateTime(1970, 1, 1);

        string ip;
        int puerto;
        int canal;
        bool vivo;
        ulong desde;
        ulong hasta;
        DateTime? inicio;

        public short SetupDevice(string strDVRIP, int lDVRPort, string sUsername, string sPass, int lChannel, byte streamType, string vendor)
        {
            ip = strDVRIP;
            puerto = lDVRPort;
            canal = lChannel;
            vivo = false;
            inicio = null;
            return 0;
        }

        public bool StartLivePlay()
        {
            vivo = ip != null;
            return vivo;
        }

        public bool PlaybackByTime(ulong startTime, ulong stopTime)
        {
            if (ip == null || stopTime < startTime)
            {
                return false;
            }
            vivo = false;
            desde = startTime;
            hasta = stopTime;
            inicio = DateTime.UtcNow;
            return true;
        }

        public uint GetDeviceTime()
        {
            return (uint)(DateTime.Now - Origen).TotalSeconds;
        }

        /// <summary>The time of the frame played, or 0 with no playback.</summary>
        public uint GetPlaybackTime()
        {
            if (inicio == null)
            {
                return 0;
            }
            ulong reproducido = (ulong)(DateTime.UtcNow - inicio.Value).TotalSeconds;
            return (uint)Math.Min(desde + reproducido, hasta);
        }

        public void AboutBox() { throw new NotImplementedException(); }
        public bool StopLivePlay() { throw new NotImplementedException(); }
        public bool Logout() { throw new NotImplementedException(); }
        public bool StartZeroLivePlay() { throw new NotImplementedException(); }
        public bool PlaybackStop() { throw new NotImplementedException(); }
        public bool PlaybackPause() { throw new NotImplementedException(); }
        public bool PlaybackResume() { throw new NotImplementedException(); }
        public bool PlaybackForward() { throw new NotImplementedException(); }
        public bool PlaybackBackwards() { throw new NotImplementedException(); }
        public bool PlaybackSpeedUp() { throw new NotImplementedException(); }
        public bool PlaybackSpeedDown() { throw new NotImplementedException(); }
        public string StartRecord(string basePath) { throw new NotImplementedException(); }
        public bool StopRecord() { throw new NotImplementedException(); }
        public string DownloadByTime(ulong startTime, ulong stopTime, string basePath) { throw new NotImplementedException(); }
        public bool StopDownload() { throw new NotImplementedException(); }
        public short GetDownloadProgress() { throw new NotImplementedException(); }
        public bool OpenSound() { throw new NotImplementedException(); }
        public bool CloseSound() { throw new NotImplementedException(); }
        public bool PTZCtrlStart(short ptzCmd, short speed) { throw new NotImplementedException(); }
        public bool PTZCtrlStop(short ptzCmd, short speed) { throw new NotImplementedException(); }
        public bool PTZCtrlGotoPreset(short preset) { throw new NotImplementedException(); }
        public bool PTZCtrlSetPreset(short preset) { throw new NotImplementedException(); }
        public bool StartTalk() { throw new NotImplementedException(); }
        public bool StopTalk() { throw new NotImplementedException(); }
        public int GetNumChannels() { throw new NotImplementedException(); }
        public bool SelectChannel(int lChannel, byte streamType) { throw new NotImplementedException(); }
        public string GetDeviceVendor() { throw new NotImplementedException(); }
        public uint GetLatestPlaybackTimeAvailable() { throw new NotImplementedException(); }
        public bool SupportsZeroChannel() { throw new NotImplementedException(); }
        public bool SupportsExtraStreamRecording() { throw new NotImplementedException(); }
    }
}
