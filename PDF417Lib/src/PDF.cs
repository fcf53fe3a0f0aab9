namespace PDF417Lib
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// The coclass interface: New PDF creates a PDFClass and hands back its default interface.
    /// </summary>
    [ComImport, Guid("E90C3687-C85F-48B1-BAE9-FDB850F12C8F"), CoClass(typeof(PDFClass))]
    public interface PDF : IPDF, _IBarCodeEvents_Event
    {
    }

    /// <summary>
    /// The component's source interface; it declares no events.
    /// </summary>
    [ComImport, Guid("81B4860E-3FB5-4BD1-B6AC-438F26821666"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _IBarCodeEvents
    {
    }

    /// <summary>
    /// The event interface that _IBarCodeEvents_EventProvider serves for the source interface.
    /// </summary>
    [ComEventInterface(typeof(_IBarCodeEvents), typeof(_IBarCodeEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface _IBarCodeEvents_Event
    {
    }
}
