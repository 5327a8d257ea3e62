/*
 * Handler type for MediaClass.OnAVIConverterStop: stop code and timestamp, both ints.
 */
using System.Runtime.InteropServices;

namespace MEDIALib
{
    [ComVisible(false)]
    public delegate void _DMediaEvents_OnAVIConverterStopEventHandler(int lStopCode, int lTimestamp);
}
