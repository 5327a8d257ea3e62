/*
 * Handler type for MediaClass.OnEventTriggered: seven ints in the same order as _DMediaEvents.
 */
using System.Runtime.InteropServices;

namespace MEDIALib
{
    [ComVisible(false)]
    public delegate void _DMediaEvents_OnEventTriggeredEventHandler(int lEventTime, int lEventID, int lActionID, int lActionChannelNo, int lActionTriggerID, int lChannelNo, int lTriggerID);
}
