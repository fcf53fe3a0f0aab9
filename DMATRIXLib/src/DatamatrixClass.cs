/*
 * Exposes a Data Matrix barcode component that is implemented outside managed code. Every member
 * is an extern InternalCall, so each call goes through the COM runtime to the class registered
 * under the Guid attribute, and no logic runs in this class. Callers set the font and picture,
 * encode data into a string, set or read pixel sizes, and save or fetch an enhanced metafile.
 * Events are raised through the source interface named in ComSourceInterfaces.
 */
namespace DMATRIXLib
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using stdole;

    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("DMATRIXLib._IBarCodeEvents\0\0"), ClassInterface(ClassInterfaceType.None), Guid("0095E47B-F5C5-11DC-AD0F-0050C2490048")]
    public class DatamatrixClass : IDatamatrix, Datamatrix, _IBarCodeEvents_Event
    {
        /// <summary>
        /// DispIds -512 and -523 are the standard OLE stock property IDs for Font and Picture, so
        /// containers that bind by these IDs reach these setters.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(-512)]
        public virtual extern void let_Font([In, MarshalAs(UnmanagedType.Interface), ComAliasName("stdole.IFontDisp")] IFontDisp ppFont);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(-523)]
        public virtual extern void let_Picture([In, MarshalAs(UnmanagedType.Interface), ComAliasName("stdole.IPictureDisp")] IPictureDisp ppPicture);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x11)]
        public virtual extern void SaveBarCode([MarshalAs(UnmanagedType.BStr)] string path);
        /// <summary>
        /// The encoded result comes back through the out string ReturnVal, not as a return value;
        /// the three int options are passed to the component unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x12)]
        public virtual extern void FontEncode([In, MarshalAs(UnmanagedType.BStr)] string DataToEncode, [In] int inTilde, [In] int inEncoding, [In] int inFormat, [MarshalAs(UnmanagedType.BStr)] out string ReturnVal);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(20)]
        public virtual extern void SetPixelsXY([In] int XPixels, [In] int YPixels);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x15)]
        public virtual extern void SaveEnhWMF([In, MarshalAs(UnmanagedType.BStr)] string path);
        /// <summary>
        /// Returns the metafile as an OLE picture interface, while SaveEnhWMF writes it to a file
        /// path.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x16)]
        [return: MarshalAs(UnmanagedType.Interface), ComAliasName("stdole.IPictureDisp")]
        public virtual extern IPictureDisp GetEnhWMF();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x17)]
        public virtual extern int GetXPixels();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x18)]
        public virtual extern int GetYPixels();
    }
}
