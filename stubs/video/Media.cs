// Stand-in for the Media ActiveX control (MEDIALib._DMedia), the video pane of the recorders of
// types 0-2 (CtrlVid in LorviVel, AllaDor3 in LOG-EV1Pop). This machine has neither the control
// nor a recorder's video stream, so AxMEDIALib.AxMedia takes this class where no COM object is
// attached. It draws nothing. It keeps the recorder, camera and session it is told; the time of
// the frame it would show comes from the recorder it plays from, which is the recorder stand-in
// (stubs/recorder) here: live, the recorder's clock; in playback, where the recorder has got to
// in the session that playbackctrl.cgi moves. Compiled into AxMEDIALib.
using System;
using System.IO;
using System.Net;

namespace MEDIALib
{
    public class MediaStandIn : _DMedia
    {
        /// <summary>The commands of PlayControlMethod: stop, live, playback.</summary>
        const int Parado = 0, Vivo = 1, Reproduccion = 2;

        /// <summary>ConnectionStatus once the recorder has answered: the viewers wait for 48.</summary>
        const int Conectado = 48;

        string ip;
        int puerto;
        int sesion;
        int camara;
        int orden;
        int estado;

        public int Timestamp
        {
            get { return orden == Parado ? 0 : Fotograma(); }
        }

        public int ConnectionStatus
        {
            get { return estado; }
        }

        public int PlayStartMethod(string pszIP, int lPort, string pszUserName, string pszPassword, int lChannelID)
        {
            ip = pszIP;
            puerto = lPort;
            sesion = lChannelID;
            return 0;
        }

        public int PlayControlMethod(int lCommand, int lCameraID, int lUserID)
        {
            orden = lCommand;
            camara = lCameraID;
            sesion = lUserID;
            estado = 0;
            if (orden != Parado)
            {
                Fotograma();
            }
            return 0;
        }

        public int DestroyMethod()
        {
            orden = Parado;
            estado = 0;
            return 0;
        }

        /// <summary>
        /// Asks the recorder for the time of the current frame, in seconds since 1970 on the
        /// recorder's clock (0 while the session plays nothing). The status follows the answer.
        /// </summary>
        int Fotograma()
        {
            string accion = orden == Vivo ? "live" : "playback";
            try
            {
                WebRequest pedido = WebRequest.Create("http://" + ip + ":" + puerto + "/stream?uid=" + sesion + "&camera=" + camara + "&mode=" + accion);
                using (WebResponse respuesta = pedido.GetResponse())
                using (StreamReader lector = new StreamReader(respuesta.GetResponseStream()))
                {
                    string texto = lector.ReadToEnd();
                    estado = Conectado;
                    return int.Parse(texto.Substring(texto.IndexOf("timestamp=") + "timestamp=".Length).Trim());
                }
            }
            catch (Exception e) when (e is WebException || e is UriFormatException)
            {
                estado = 0;
                return 0;
            }
        }

        public int SetMDParamMethod(int lMdType, int lDispMode, int lNoiseTh, int lMotionTh, int lUpdateFreq, int lUnionFrames, int MDOnflag) { throw new NotImplementedException(); }
        public int SetMDROIMethod(string pROI) { throw new NotImplementedException(); }
        public int AudioControlMethod(int AudioOnflag) { throw new NotImplementedException(); }
        public int AudioSetVolumeMethod(int lVolume) { throw new NotImplementedException(); }
        public int SnapshotMethod(string lpszSavePath, string lpszFileName) { throw new NotImplementedException(); }
        public int SetOSDMethod(int lOSDMode, string pszText, int lSelectedPos, int x, int y, int lFontSize, string pszFacename, int lTextR, int lTextG, int lTextB, int lTranspBk, int lBkR, int lBkG, int lBkB) { throw new NotImplementedException(); }
        public int RotateControlMethod(int lCommand) { throw new NotImplementedException(); }
        public int FullScreenCtrlMethod(int lCommand, int lDisplayID, int lDisplayMode) { throw new NotImplementedException(); }
        public int ShowPicMethod(int lHDC, int lWidth, int lHeight) { throw new NotImplementedException(); }
        public int AVIRecControlMethod(int lCommand, string lpszSavePath, string lpszFileName, int lMaxSize) { throw new NotImplementedException(); }
        public int IsFileExistMethod(string lpszFilePath, string lpszFileName) { throw new NotImplementedException(); }
        public int DoDisconnect() { throw new NotImplementedException(); }
        public int PreConnectMethod(int lCameraID) { throw new NotImplementedException(); }
        public int SwitchCameraMethod() { throw new NotImplementedException(); }
        public int AudioPostControlMethod(int lCommand) { throw new NotImplementedException(); }
        public int ConnectHostEvent(string pszIP, int lPort, string pszUserName, string pszPassword) { throw new NotImplementedException(); }
        public int DlgLButtonDown(int x, int y) { throw new NotImplementedException(); }
        public int DlgLButtonUp(int x, int y) { throw new NotImplementedException(); }
        public int DlgRButtonDown(int x, int y) { throw new NotImplementedException(); }
        public int DlgMouseMove(int x, int y) { throw new NotImplementedException(); }
        public int DlgMouseWheel(int zDelta, int x, int y) { throw new NotImplementedException(); }
    }
}
