/*
 * Declares a COM-imported class whose members have no managed bodies, so the runtime forwards each
 * call to the registered native object that this type wraps. It is reached through IAztec, Aztec
 * and the event interface it implements. Output comes back either as return values or, for
 * FontEncode, through an out string.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using stdole;

namespace AZTLib
{
	/// <summary>
	/// FCanCreate lets clients create instances, and ClassInterfaceType.None generates no class
	/// interface, so callers reach members only through the implemented interfaces.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("EBA15B30-80B4-11DC-B31D-0050C2490048")]
	[ComSourceInterfaces("AZTLib._IBarCodeEvents\0\0")]
	[ComImport]
	public class AztecClass : IAztec, Aztec, _IBarCodeEvents_Event
	{
		/// <summary>
		/// -512 is the standard OLE dispatch ID for a font property, so hosts that set fonts by
		/// that ID reach this setter.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(-512)]
		public virtual extern void let_Font([In][MarshalAs(UnmanagedType.Interface)][ComAliasName("stdole.IFontDisp")] IFontDisp ppFont);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(-523)]
		public virtual extern void let_Picture([In][MarshalAs(UnmanagedType.Interface)][ComAliasName("stdole.IPictureDisp")] IPictureDisp ppPicture);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(17)]
		public virtual extern void SaveBarCode([MarshalAs(UnmanagedType.BStr)] string path);

		/// <summary>
		/// The encoded text is returned through the ReturnVal out parameter as a BSTR rather than
		/// as a return value.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(18)]
		public virtual extern void FontEncode([In] [MarshalAs(UnmanagedType.BStr)] string DataToEncode, [In] int ProcessTilde, [In] int ErrorCorrectionLevel, [In] int ReadIntialization, [MarshalAs(UnmanagedType.BStr)] out string ReturnVal);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(20)]
		public virtual extern void SetPixelsXY([In] int XPixels, [In] int YPixels);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(21)]
		public virtual extern void SaveEnhWMF([In] [MarshalAs(UnmanagedType.BStr)] string path);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(22)]
		[return: MarshalAs(UnmanagedType.Interface)]
		[return: ComAliasName("stdole.IPictureDisp")]
		public virtual extern IPictureDisp GetEnhWMF();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(23)]
		public virtual extern int GetXPixels();

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(24)]
		public virtual extern int GetYPixels();
	}
}
