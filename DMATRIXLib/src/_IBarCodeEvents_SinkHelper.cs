/*
 * A hidden, sealed event sink that implements _IBarCodeEvents. Only this assembly can construct
 * it, and its public cookie field starts at zero.
 */
namespace DMATRIXLib
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class _IBarCodeEvents_SinkHelper : _IBarCodeEvents
    {
        public int m_dwCookie;

        internal _IBarCodeEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
        }
    }
}
