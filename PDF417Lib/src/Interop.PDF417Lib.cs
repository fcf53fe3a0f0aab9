/*
 * Declares the managed COM interop surface for a PDF417 barcode component so .NET code can call
 * it. IPDF lists the component's dual interface, and PDFClass is the creatable coclass. Each
 * extern member of PDFClass is forwarded by the runtime to the native object, so no managed logic
 * runs in these methods. The two enums give named integer values, and the event types keep the
 * connection-point state used to subscribe to the component's events.
 */
using System;
using System.Collections;
using System.Diagnostics.CodeAnalysis;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Security.Permissions;

namespace PDF417Lib {
    /// <summary>
    /// The DispId on each member binds late-bound IDispatch calls, and the member order fixes the
    /// vtable layout for early binding, so both must match the component's type library.
    /// </summary>
    [ComImport, Guid("E90C3687-C85F-48B1-BAE9-FDB850F12C8F"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IPDF
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(-512)]
        void let_Font([In, MarshalAs(UnmanagedType.Interface)] [ComAliasName("stdole.IFontDisp")] stdole.IFontDisp ppFont);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(-523)]
        void let_Picture([In, MarshalAs(UnmanagedType.Interface)] [ComAliasName("stdole.IPictureDisp")] stdole.IPictureDisp ppPicture);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(17)]
        void SaveBarCode([MarshalAs(UnmanagedType.BStr)] string path);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(18)]
        void SetPixelsXY([In] int XPixels, [In] int YPixels);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(19)]
        int GetXPixels();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(20)]
        int GetYPixels();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(21)]
        void SaveEnhWMF([MarshalAs(UnmanagedType.BStr)] [In] string path);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(22)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [return: ComAliasName("stdole.IPictureDisp")]
        stdole.IPictureDisp GetEnhWMF();
        /// <summary>
        /// The encoded result comes back through an out BSTR, which the marshaler turns into a
        /// managed string after the native call returns.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(24)]
        void FontEncode([MarshalAs(UnmanagedType.BStr)] [In] string DataToEncode, [In] int inEccLevel, [In] int inColumnSpecify, [In] int inRowSpecify, [In] int inTruncate, [In] int inMode, [In] int inTilde, [MarshalAs(UnmanagedType.BStr)] [Out] out string ReturnVal);
    }

    /// <summary>
    /// ComImport on a class means that creating it with new makes the runtime instantiate the COM
    /// object by this GUID. ComSourceInterfaces takes a null-separated list of event interface
    /// names, ended by a double null.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("E97EE6EB-7FBE-43B1-B6D8-C4D86C78C5A0"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("PDF417Lib._IBarCodeEvents\0\0")]
    public class PDFClass : IPDF, PDF, _IBarCodeEvents_Event
    {
        /// <summary>
        /// InternalCall with extern means there is no managed body, and the call goes straight to
        /// the COM object behind this wrapper.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(-512)]
        public virtual extern void let_Font([In, MarshalAs(UnmanagedType.Interface)] [ComAliasName("stdole.IFontDisp")] stdole.IFontDisp ppFont);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(-523)]
        public virtual extern void let_Picture([In, MarshalAs(UnmanagedType.Interface)] [ComAliasName("stdole.IPictureDisp")] stdole.IPictureDisp ppPicture);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(17)]
        public virtual extern void SaveBarCode([MarshalAs(UnmanagedType.BStr)] string path);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(18)]
        public virtual extern void SetPixelsXY([In] int XPixels, [In] int YPixels);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(19)]
        public virtual extern int GetXPixels();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(20)]
        public virtual extern int GetYPixels();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(21)]
        public virtual extern void SaveEnhWMF([MarshalAs(UnmanagedType.BStr)] [In] string path);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(22)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [return: ComAliasName("stdole.IPictureDisp")]
        public virtual extern stdole.IPictureDisp GetEnhWMF();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(24)]
        public virtual extern void FontEncode([MarshalAs(UnmanagedType.BStr)] [In] string DataToEncode, [In] int inEccLevel, [In] int inColumnSpecify, [In] int inRowSpecify, [In] int inTruncate, [In] int inMode, [In] int inTilde, [MarshalAs(UnmanagedType.BStr)] [Out] out string ReturnVal);
    }

    /// <summary>
    /// Each value equals its angle in degrees, so casting a member to int gives the rotation
    /// directly, for example angle_270 gives 270.
    /// </summary>
    public enum _OrientationAngle
    {
        angle_0 = 0,
        angle_90 = 90,
        angle_180 = 180,
        angle_270 = 270
    }

    public enum _PDFModeValue
    {
        Binary = 0,
        Text = 1,
        Numeric = 2
    }

    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _IBarCodeEvents_SinkHelper : _IBarCodeEvents
    {
        /// <summary>
        /// Holds the cookie that IConnectionPoint.Advise returns for this sink, which is later
        /// needed to disconnect it, and it is zero until then.
        /// </summary>
        public int m_dwCookie;
        internal _IBarCodeEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
        }
    }

    internal sealed partial class _IBarCodeEvents_EventProvider : _IBarCodeEvents_Event, IDisposable
    {
        /// <summary>
        /// Set by the constructor and then read by Init, so it must be assigned before Init runs.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Collects the sink helpers that are created for subscribed handlers.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Looks up the source's connection point for the event interface identified by riid and
        /// starts an empty sink list.
        /// </summary>
        private void Init()
        {
            IConnectionPoint point = null;
            Guid riid = new Guid(new byte[]{0x0e, 0x86, 180, 0x81, 0xb5, 0x3f, 0xd1, 0x4b, 0xb6, 0xac, 0x43, 0x8f, 0x26, 130, 0x16, 0x66});
            // The ComTypes declaration returns void, so an unsupported interface ID surfaces here
            // as a COMException rather than as a returned error code.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out point);
            this.m_ConnectionPoint = point;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        public _IBarCodeEvents_EventProvider(object RCWofSource)
        {
            // The cast throws InvalidCastException if the wrapped object does not implement
            // IConnectionPointContainer.
            this.m_ConnectionPointContainer = (IConnectionPointContainer) RCWofSource;
        }

        public void Dispose()
        {
            typeof(object).GetMethod("Finalize", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(this, null);
            GC.SuppressFinalize(this);
        }
    }
}
