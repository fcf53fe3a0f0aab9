using System.Runtime.InteropServices;

namespace AZTLib
{
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	public sealed class _IBarCodeEvents_SinkHelper : _IBarCodeEvents
	{
		/// <summary>
		/// Starts at zero on construction; the internal constructor limits creation to this
		/// assembly.
		/// </summary>
		public int m_dwCookie;

		internal _IBarCodeEvents_SinkHelper()
		{
			this.m_dwCookie = 0;
		}
	}
}
