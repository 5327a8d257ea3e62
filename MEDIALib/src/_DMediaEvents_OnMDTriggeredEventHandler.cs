/*
 * Handler type for MediaClass.OnMDTriggered: a camera id, then a channel id.
 */
using System.Runtime.InteropServices;

namespace MEDIALib
{
    [ComVisible(false)]
    public delegate void _DMediaEvents_OnMDTriggeredEventHandler(int lCameraID, int lChannelID);
}
