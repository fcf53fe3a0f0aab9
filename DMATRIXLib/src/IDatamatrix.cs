/*
 * Declares a COM interface that managed code calls through runtime interop for a barcode
 * component. Callers can set the font and picture, encode text to a string, set and read pixel
 * dimensions, and save output to a path or fetch it as an enhanced metafile picture. The methods
 * share the component's state, though the declaration sets no call order.
 */
namespace DMATRIXLib
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Security;
    using stdole;

    /// <summary>
    /// FDual with FDispatchable, so callers can reach the interface through IDispatch or the
    /// vtable.
    /// </summary>
    [ComImport, Guid("0095E47B-F5C5-11DC-AD10-0050C2490048"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IDatamatrix
    {
        /// <summary>
        /// -512 and -523 are the standard OLE Automation font and picture property IDs.
        /// </summary>
        [DispId(-512)]
        void let_Font([In, MarshalAs(UnmanagedType.Interface), ComAliasName("stdole.IFontDisp")] IFontDisp ppFont);
        [DispId(-523)]
        void let_Picture([In, MarshalAs(UnmanagedType.Interface), ComAliasName("stdole.IPictureDisp")] IPictureDisp ppPicture);
        [DispId(0x11)]
        void SaveBarCode([MarshalAs(UnmanagedType.BStr)] string path);
        /// <summary>
        /// The encoded text comes back through the out BStr parameter, not as a return value.
        /// </summary>
        [DispId(0x12)]
        void FontEncode([In, MarshalAs(UnmanagedType.BStr)] string DataToEncode, [In] int inTilde, [In] int inEncoding, [In] int inFormat, [MarshalAs(UnmanagedType.BStr)] out string ReturnVal);
        /// <summary>
        /// DispId 20 is 0x14, which fills the gap between 0x12 and 0x15.
        /// </summary>
        [DispId(20)]
        void SetPixelsXY([In] int XPixels, [In] int YPixels);
        [DispId(0x15)]
        void SaveEnhWMF([In, MarshalAs(UnmanagedType.BStr)] string path);
        /// <summary>
        /// The picture comes back as an IPictureDisp interface pointer, unlike SaveEnhWMF, which
        /// writes to a path.
        /// </summary>
        [DispId(0x16)]
        [return: MarshalAs(UnmanagedType.Interface), ComAliasName("stdole.IPictureDisp")]
        IPictureDisp GetEnhWMF();
        [DispId(0x17)]
        int GetXPixels();
        [DispId(0x18)]
        int GetYPixels();
    }
}
