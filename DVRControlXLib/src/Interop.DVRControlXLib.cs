/*
 * Wraps a COM object's connection point container so event sinks can be attached for one event
 * interface. The constructor only stores the container. Init then looks up the connection point by
 * interface id and creates the sink list, so Init must run before either of them is used.
 */
namespace DVRControlXLib
{
    using Microsoft.Win32;
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Security.Permissions;

    internal sealed partial class _DDVRControlXEvents_EventProvider : _DDVRControlXEvents_Event, IDisposable
    {
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Null until Init runs.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;

        private void Init()
        {
            IConnectionPoint connectionPoint = null;
            Guid interfaceId = new Guid(new byte[]
            {
                75, 71, 177, 229, 22, 145, 175, 71,
                143, 76, 49, 135, 108, 132, 244, 132
            });
            m_ConnectionPointContainer.FindConnectionPoint(ref interfaceId, out connectionPoint);
            m_ConnectionPoint = connectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        public _DDVRControlXEvents_EventProvider(object obj)
        {
            // The cast throws InvalidCastException when obj does not implement
            // IConnectionPointContainer.
            m_ConnectionPointContainer = (IConnectionPointContainer)obj;
        }

        public void Dispose()
        {
            Finalize();
            // Stops the garbage collector from finalizing this object after it has been disposed.
            GC.SuppressFinalize(this);
        }
    }
}
