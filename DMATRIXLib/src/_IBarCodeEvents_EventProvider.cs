/*
 * Links managed event subscriptions to the component's outgoing event interface through a COM
 * connection point. The constructor only stores the container. Init must run before the connection
 * point or the sink list is used, since both are null until it finds the connection point and
 * creates an empty sink list.
 */
namespace DMATRIXLib
{
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    internal sealed partial class _IBarCodeEvents_EventProvider : _IBarCodeEvents_Event, IDisposable
    {
        private IConnectionPointContainer m_ConnectionPointContainer;
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;

        private void Init()
        {
            IConnectionPoint pCP = null;
            // These bytes form the interface ID passed to FindConnectionPoint.
            Guid riid = new Guid(new byte[] { 
                0x7b, 0xe4, 0x95, 0, 0xc5, 0xf5, 220, 0x11, 0xad, 0x12, 0, 80, 0xc2, 0x49, 0, 0x48
             });
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        public _IBarCodeEvents_EventProvider(object RCWContainer)
        {
            // The cast throws InvalidCastException if the object does not implement
            // IConnectionPointContainer.
            this.m_ConnectionPointContainer = (IConnectionPointContainer)RCWContainer;
        }

        public void Dispose()
        {
            // Runs the finalizer through reflection, then suppresses finalization so the garbage
            // collector does not run it again.
            typeof(object).GetMethod("Finalize", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(this, null);
            GC.SuppressFinalize(this);
        }
    }
}
