/*
 * Handler type for MediaClass.OnDlgMouseWheel: zDelta, coordinates, then a display id.
 */
using System.Runtime.InteropServices;

namespace MEDIALib
{
    [ComVisible(false)]
    public delegate void _DMediaEvents_OnDlgMouseWheelEventHandler(int zDelta, int x, int y, int lDisplayID);
}
