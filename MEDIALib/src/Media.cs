using System.Runtime.InteropServices;

namespace MEDIALib
{
    /// <summary>
    /// Coclass interface of the control. It has the GUID of the default interface _DMedia, and
    /// CoClass makes "new Media()" create a MediaClass.
    /// </summary>
    [Guid("BD457177-83B5-4BC8-895D-9B217C1F7A97")]
    [CoClass(typeof(MediaClass))]
    [ComImport]
    public interface Media : _DMedia, _DMediaEvents_Event
    {
    }
}
