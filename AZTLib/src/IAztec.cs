/*
 * Declares the dual COM interface that AztecClass implements, callable both through its vtable and
 * through IDispatch by the listed DispIds.
 */
using System;
using System.Runtime.InteropServices;

namespace AZTLib
{
	[Guid("EBA15B30-80B4-11DC-B31A-0050C2490048")]
	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	[ComImport]
	public interface IAztec
	{
		[DispId(-512)]
		void let_Font([In][MarshalAs(UnmanagedType.Interface)][ComAliasName("stdole.IFontDisp")] stdole.IFontDisp ppFont);

		[DispId(-523)]
		void let_Picture([In][MarshalAs(UnmanagedType.Interface)][ComAliasName("stdole.IPictureDisp")] stdole.IPictureDisp ppPicture);

		[DispId(17)]
		void SaveBarCode([MarshalAs(UnmanagedType.BStr)] string path);

		[DispId(18)]
		void FontEncode([In] [MarshalAs(UnmanagedType.BStr)] string DataToEncode, [In] int ProcessTilde, [In] int ErrorCorrectionLevel, [In] int ReadIntialization, [MarshalAs(UnmanagedType.BStr)] out string ReturnVal);

		[DispId(20)]
		void SetPixelsXY([In] int XPixels, [In] int YPixels);

		[DispId(21)]
		void SaveEnhWMF([In] [MarshalAs(UnmanagedType.BStr)] string path);

		[DispId(22)]
		[return: MarshalAs(UnmanagedType.Interface)]
		[return: ComAliasName("stdole.IPictureDisp")]
		stdole.IPictureDisp GetEnhWMF();

		[DispId(23)]
		int GetXPixels();

		[DispId(24)]
		int GetYPixels();
	}
}
