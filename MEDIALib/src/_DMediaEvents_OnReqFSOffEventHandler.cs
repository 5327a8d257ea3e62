/*
 * Handler type for MediaClass.OnReqFSOff, taking a single int.
 */
using System.Runtime.InteropServices;

namespace MEDIALib
{
    [ComVisible(false)]
    public delegate void _DMediaEvents_OnReqFSOffEventHandler(int lReqFSOff);
}
