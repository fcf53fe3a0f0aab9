/*
 * Wraps a COM object that saves and returns a picture and encodes input strings into an output
 * string, and connects a .NET handler to its "empty" event. Adding a handler to the event provider
 * finds the object's connection point the first time it is needed. It then registers a new sink
 * helper there and keeps the cookie in that helper. COM calls the sink's empty method, and the
 * sink forwards the call to the stored delegate. Removing the last handler unregisters it,
 * releases the connection point and resets the state, so the next add finds it again.
 */
using System;
using System.Runtime.InteropServices;
using stdole;

namespace PritaLio
{
    /// <summary>
    /// COM calls empty() on this sink once it is registered with the connection point; with no
    /// delegate set the call does nothing.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _IIDAMaxicodeEvents_SinkHelper : _IIDAMaxicodeEvents
    {
        /// <summary>
        /// Assigned only after Advise returns, so an event that arrives before then is dropped by
        /// the null check in empty().
        /// </summary>
        public _IIDAMaxicodeEvents_emptyEventHandler m_emptyDelegate;
        /// <summary>
        /// Filled by Advise and later passed to Unadvise; it stays 0 until Advise returns.
        /// </summary>
        public int m_dwCookie;

        public void empty()
        {
            if (m_emptyDelegate != null)
            {
                m_emptyDelegate();
            }
        }

        internal _IIDAMaxicodeEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_emptyDelegate = null;
        }
    }

    internal sealed partial class _IIDAMaxicodeEvents_EventProvider : _IIDAMaxicodeEvents_Event, IDisposable
    {
        /// <summary>
        /// Set once by the constructor; the connection point and the list stay null until the first
        /// add_empty calls Init.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        private System.Collections.ArrayList m_aEventSinkHelpers;

        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // Interface ID of the event interface whose connection point is requested from the
            // container.
            Guid riid = new Guid(new byte[] { 0xde, 0x78, 0x95, 0xad, 0x85, 0x3a, 0x6b, 0x43, 0x9b, 0x7f, 0xfc, 0x27, 0x41, 0x97, 0x38, 0x86 });
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        public void add_empty(_IIDAMaxicodeEvents_emptyEventHandler eventHandler)
        {
            // Locking on this serializes add and remove, so Init runs once and the list changes
            // together with the connection point.
            System.Threading.Monitor.Enter(this);
            try
            {
                // True on the first add and again after the last removal has reset the connection
                // point to null.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _IIDAMaxicodeEvents_SinkHelper sinkHelper = new _IIDAMaxicodeEvents_SinkHelper();
                // Every call creates its own sink and cookie, so adding the same delegate twice
                // registers it twice and needs two removals.
                this.m_ConnectionPoint.Advise(sinkHelper, out sinkHelper.m_dwCookie);
                sinkHelper.m_emptyDelegate = eventHandler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        public void remove_empty(_IIDAMaxicodeEvents_emptyEventHandler eventHandler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // Null before any handler is added and after the last one is removed; removal then
                // does nothing.
                if (this.m_aEventSinkHelpers != null)
                {
                    // The count is read before RemoveAt, which is safe because the loop breaks
                    // right after the first removal.
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _IIDAMaxicodeEvents_SinkHelper sinkHelper = (_IIDAMaxicodeEvents_SinkHelper)this.m_aEventSinkHelpers[i];
                        // Delegate Equals compares target and method, and only the first matching
                        // sink is removed.
                        if ((sinkHelper.m_emptyDelegate != null) && sinkHelper.m_emptyDelegate.Equals(eventHandler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // A count of 1 means the list is now empty. With two handlers the
                            // count is 2, one sink remains and the connection point is kept.
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }

            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The cast throws InvalidCastException if the object is not a connection point container;
        /// no COM call is made until a handler is added.
        /// </summary>
        public _IIDAMaxicodeEvents_EventProvider(object container)
        {
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
        }

        public void Dispose()
        {
            // Runs the object's Finalize method through reflection and then suppresses the
            // finalizer, so it does not run a second time.
            typeof(object).GetMethod("Finalize", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(this, null);
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Dual interface: the DispId values fix the dispatch IDs that late-bound callers use.
    /// </summary>
    [Guid("C2EA77A7-D97D-44BC-97C0-B1BA1F46104E")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface IIDAMaxicode
    {
        [DispId(9)]
        void SaveBarCode([MarshalAs(UnmanagedType.BStr)] string path);
        [DispId(11)]
        void SaveEnhWMF([In, MarshalAs(UnmanagedType.BStr)] string path);
        [DispId(12)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [return: ComAliasName("stdole.IPictureDisp")]
        IPictureDisp GetEnhWMF();
        [DispId(14)]
        void FontEncode([In, MarshalAs(UnmanagedType.BStr)] string DataToEncode, [In] int mode, [MarshalAs(UnmanagedType.BStr)] out string ReturnVal);
        [DispId(15)]
        void FontEncodeAdvanced([In, MarshalAs(UnmanagedType.BStr)] string DataToEncode, [In] int ApplyTilde, [In] int mode, [In, MarshalAs(UnmanagedType.BStr)] string Country, [In, MarshalAs(UnmanagedType.BStr)] string ServiceClass, [In, MarshalAs(UnmanagedType.BStr)] string ZipCode, [MarshalAs(UnmanagedType.BStr)] out string ReturnVal);
    }

    /// <summary>
    /// Named values 2 to 6 for a mode setting.
    /// </summary>
    public enum _Mode
    {
        mode_2 = 2,
        mode_3 = 3,
        mode_4 = 4,
        mode_5 = 5,
        mode_6 = 6
    }

    /// <summary>
    /// Each value equals its angle in degrees.
    /// </summary>
    public enum _OrientationAngle
    {
        angle_0 = 0,
        angle_90 = 90,
        angle_180 = 180,
        angle_270 = 270
    }
    
    /// <summary>
    /// The constructor creates the COM class by this GUID, and every extern member is called
    /// through COM. ComSourceInterfaces names the event interface that the event is built on.
    /// </summary>
    [Guid("3F66852C-5FD8-4E70-A897-ECC1DE14019F")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("PritaLio._IIDAMaxicodeEvents\0\0")]
    public class ZENTARIXMaxicodeClass : IIDAMaxicode, ZENTARIXMaxicode, _IIDAMaxicodeEvents_Event
    {
        //IIDAMaxicode
        [DispId(9)]
        public virtual extern void SaveBarCode([MarshalAs(UnmanagedType.BStr)] string path);
        [DispId(11)]
        public virtual extern void SaveEnhWMF([In, MarshalAs(UnmanagedType.BStr)] string path);
        [return: MarshalAs(UnmanagedType.Interface)]
        [return: ComAliasName("stdole.IPictureDisp")]
        [DispId(12)]
        public virtual extern IPictureDisp GetEnhWMF();
        [DispId(14)]
        public virtual extern void FontEncode([In, MarshalAs(UnmanagedType.BStr)] string DataToEncode, [In] int mode, [MarshalAs(UnmanagedType.BStr)] out string ReturnVal);
        [DispId(15)]
        public virtual extern void FontEncodeAdvanced([In, MarshalAs(UnmanagedType.BStr)] string DataToEncode, [In] int ApplyTilde, [In] int mode, [In, MarshalAs(UnmanagedType.BStr)] string Country, [In, MarshalAs(UnmanagedType.BStr)] string ServiceClass, [In, MarshalAs(UnmanagedType.BStr)] string ZipCode, [MarshalAs(UnmanagedType.BStr)] out string ReturnVal);
        //_IIDAMaxicodeEvents_Event
        public virtual extern event _IIDAMaxicodeEvents_emptyEventHandler empty;
    }

    /// <summary>
    /// Takes no arguments and returns nothing, matching the event method in the dispatch interface.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IIDAMaxicodeEvents_emptyEventHandler();

    /// <summary>
    /// Dispatch-only event interface; DispId 1 is the ID that the COM object uses to fire empty on
    /// a sink.
    /// </summary>
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [Guid("AD9578DE-3A85-436B-9B7F-FC2741973886")]
    [ComImport()]
    public interface _IIDAMaxicodeEvents
    {
        [DispId(1)]
        void empty();
    }
}
