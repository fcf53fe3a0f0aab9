namespace AZTLib
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// The coclass interface: New Aztec creates a AztecClass and hands back its default interface.
    /// </summary>
    [ComImport, Guid("EBA15B30-80B4-11DC-B31A-0050C2490048"), CoClass(typeof(AztecClass))]
    public interface Aztec : IAztec, _IBarCodeEvents_Event
    {
    }

    /// <summary>
    /// The component's source interface; it declares no events.
    /// </summary>
    [ComImport, Guid("EBA15B30-80B4-11DC-B31C-0050C2490048"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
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
