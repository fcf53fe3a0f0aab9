using System.Runtime.InteropServices;

namespace PritaLio
{
    /// <summary>
    /// The coclass interface: New ZENTARIXMaxicode creates a ZENTARIXMaxicodeClass and hands back
    /// its default interface.
    /// </summary>
    [ComImport()]
    [Guid("C2EA77A7-D97D-44BC-97C0-B1BA1F46104E")]
    [CoClass(typeof(ZENTARIXMaxicodeClass))]
    public interface ZENTARIXMaxicode : IIDAMaxicode, _IIDAMaxicodeEvents_Event
    {
    }

    /// <summary>
    /// The event interface that _IIDAMaxicodeEvents_EventProvider serves for _IIDAMaxicodeEvents.
    /// </summary>
    [ComEventInterface(typeof(_IIDAMaxicodeEvents), typeof(_IIDAMaxicodeEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface _IIDAMaxicodeEvents_Event
    {
        event _IIDAMaxicodeEvents_emptyEventHandler empty;
    }

    internal sealed partial class _IIDAMaxicodeEvents_EventProvider
    {
        event _IIDAMaxicodeEvents_emptyEventHandler _IIDAMaxicodeEvents_Event.empty
        {
            add { add_empty(value); }
            remove { remove_empty(value); }
        }
    }
}
