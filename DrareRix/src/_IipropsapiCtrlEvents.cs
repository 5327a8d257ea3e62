namespace DrareRix {
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Threading;
    
    
    /// <summary>
    /// Event source interface of the control, called through IDispatch. The forms only name the
    /// OnError event; its GUID and argument are not read from the control's type library: check
    /// them against it.
    /// </summary>
    [System.Runtime.InteropServices.GuidAttribute("32D28777-21F9-414F-8783-3BB601455B40")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface _IipropsapiCtrlEvents {
        
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void OnError(int errorCode);
    }
    
    /// <summary>
    /// Managed handler of OnError; not exposed to COM.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _IipropsapiCtrlEvents_OnErrorEventHandler(int errorCode);
    
    /// <summary>
    /// .NET event view of _IipropsapiCtrlEvents. The runtime hands each subscription to
    /// _IipropsapiCtrlEvents_EventProvider.
    /// </summary>
    [System.Runtime.InteropServices.ComEventInterfaceAttribute(typeof(_IipropsapiCtrlEvents), typeof(_IipropsapiCtrlEvents_EventProvider))]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public interface _IipropsapiCtrlEvents_Event {
        
        event _IipropsapiCtrlEvents_OnErrorEventHandler OnError;
    }
    
    /// <summary>
    /// Sink advised on the control's connection point for one subscription; it hands the call on
    /// to its delegate, or drops it when none is set.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class _IipropsapiCtrlEvents_SinkHelper : _IipropsapiCtrlEvents {
        
        public _IipropsapiCtrlEvents_OnErrorEventHandler m_OnErrorDelegate;
        
        /// <summary>
        /// Cookie from Advise, needed to Unadvise this sink.
        /// </summary>
        public int m_dwCookie;
        
        internal _IipropsapiCtrlEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnErrorDelegate = null;
        }
        
        public void OnError(int errorCode) {
            if ((this.m_OnErrorDelegate != null)) {
                this.m_OnErrorDelegate(errorCode);
            }
        }
    }
    
    /// <summary>
    /// Connects OnError handlers to the control: one sink helper per subscription on a shared
    /// connection point, found on the first add and released after the last remove.
    /// </summary>
    internal sealed class _IipropsapiCtrlEvents_EventProvider : _IipropsapiCtrlEvents_Event, IDisposable {
        
        private IConnectionPointContainer m_ConnectionPointContainer;
        
        private ArrayList m_aEventSinkHelpers;
        
        private IConnectionPoint m_ConnectionPoint;
        
        public _IipropsapiCtrlEvents_EventProvider(object container) {
            this.m_ConnectionPointContainer = ((IConnectionPointContainer)(container));
        }
        
        private void Init() {
            IConnectionPoint tmp;
            Guid g = typeof(_IipropsapiCtrlEvents).GUID;
            this.m_ConnectionPointContainer.FindConnectionPoint(ref g, out tmp);
            this.m_ConnectionPoint = tmp;
            this.m_aEventSinkHelpers = new ArrayList();
        }
        
        event _IipropsapiCtrlEvents_OnErrorEventHandler _IipropsapiCtrlEvents_Event.OnError {
            add {
                Monitor.Enter(this);
                try {
                    if ((this.m_ConnectionPoint == null)) {
                        this.Init();
                    }
                    _IipropsapiCtrlEvents_SinkHelper helper = new _IipropsapiCtrlEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    helper.m_OnErrorDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
                finally {
                    Monitor.Exit(this);
                }
            }
            remove {
                Monitor.Enter(this);
                try {
                    if ((this.m_aEventSinkHelpers == null)) {
                        return;
                    }
                    for (int index = 0; (index < this.m_aEventSinkHelpers.Count); index++) {
                        _IipropsapiCtrlEvents_SinkHelper helper = ((_IipropsapiCtrlEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_OnErrorDelegate != null) && helper.m_OnErrorDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((this.m_aEventSinkHelpers.Count == 0)) {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            return;
                        }
                    }
                }
                finally {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Unadvises every sink still connected and releases the connection point. Errors from a
        /// control that is already gone are ignored.
        /// </summary>
        public void Finalize() {
            Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint != null)) {
                    foreach (_IipropsapiCtrlEvents_SinkHelper helper in this.m_aEventSinkHelpers) {
                        this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                }
            }
            catch (Exception ) {
            }
            finally {
                Monitor.Exit(this);
            }
        }
        
        public void Dispose() {
            this.Finalize();
            GC.SuppressFinalize(this);
        }
    }
}
