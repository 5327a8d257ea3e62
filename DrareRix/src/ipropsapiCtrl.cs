namespace DrareRix {
    
    
    /// <summary>
    /// Coclass interface of the control. It carries the GUID of the default interface
    /// IipropsapiCtrl, and CoClass makes "new ipropsapiCtrl()" create an ipropsapiCtrlClass.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("78BABA78-47AF-4BDD-894A-0843265BD4B0")]
    [System.Runtime.InteropServices.CoClassAttribute(typeof(ipropsapiCtrlClass))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface ipropsapiCtrl : IipropsapiCtrl, _IipropsapiCtrlEvents_Event {
    }
}
