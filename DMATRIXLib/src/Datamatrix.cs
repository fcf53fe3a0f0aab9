namespace DMATRIXLib
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// The coclass interface: New Datamatrix creates a DatamatrixClass and hands back its default interface.
    /// </summary>
    [ComImport, Guid("0095E47B-F5C5-11DC-AD10-0050C2490048"), CoClass(typeof(DatamatrixClass))]
    public interface Datamatrix : IDatamatrix, _IBarCodeEvents_Event
    {
    }

    /// <summary>
    /// The component's source interface; it declares no events.
    /// </summary>
    [ComImport, Guid("0095E47B-F5C5-11DC-AD12-0050C2490048"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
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
