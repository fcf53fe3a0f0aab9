/*
 * Connects to the COM event source through the wrapped object's connection point container.
 */
using System;
using System.Collections;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace AZTLib {
    internal sealed partial class _IBarCodeEvents_EventProvider : _IBarCodeEvents_Event, IDisposable {
        private IConnectionPointContainer m_ConnectionPointContainer;
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Finds the connection point for the event interface whose ID is built from the byte
        /// array, then starts an empty list of sink helpers.
        /// </summary>
        private void Init() {
            IConnectionPoint point;
            Guid riid = new Guid(new byte[] { 
                 48, 91, 161, 235, 180, 128, 220, 17, 179, 28,
                 0, 80, 194, 73, 0, 72
                 }
             );
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out point);
            this.m_ConnectionPoint = point;
            this.m_aEventSinkHelpers = new ArrayList();
        }


        /// <summary>
        /// Only casts and stores the container; the connection point is looked up later, in Init.
        /// </summary>
        public _IBarCodeEvents_EventProvider(object RCWObject) {
            this.m_ConnectionPointContainer = (IConnectionPointContainer) RCWObject;
        }
        public void Dispose() {
            // Runs Object.Finalize through reflection, then suppresses the later finalizer call.
            typeof(object).GetMethod("Finalize", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(this, null);
            GC.SuppressFinalize(this);
        }
    }
}
