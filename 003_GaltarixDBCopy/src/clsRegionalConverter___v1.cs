/*
 * Declares a COM interface whose members are all implemented by an unmanaged object: managed code
 * obtains one by casting a COM object to this type, and every call is marshalled across to that
 * object. Read-only string properties return BSTRs, and four Convert properties can also be
 * written. The methods take an XML document, a database object, collections or dictionaries, a
 * file path, ints or a bool. Nearly every object argument is passed by reference as an interface
 * pointer, so the callee may replace what the caller's variable refers to.
 */
namespace Galtarix.DBCopy
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The GUID must match the identifier the unmanaged type answers to in QueryInterface, or the
    /// cast to this interface throws InvalidCastException; flag 0x10 is TypeLibTypeFlags.FHidden.
    /// </summary>
    [ComImport, Guid("6EA8D841-67AE-4606-8D72-88CE4E712EDD"), TypeLibType((short) 0x10)]
    public interface clsRegionalConverter___v1
    {
        /// <summary>
        /// Each member carries a DispId for late-bound IDispatch calls, and the accessor repeats
        /// the property's DispId so early and late binding reach the same member.
        /// </summary>
        [DispId(0x68030007)]
        string LocalizationID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030007)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(0x68030006)]
        string DecimalSymbol { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030006)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(0x68030005)]
        string DateFormat { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030005)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(0x68030004)]
        string TimeFormat { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030004)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// Getter and setter share one DispId, the usual COM propget/propput pairing; the setter
        /// passes its value in only, as a BSTR.
        /// </summary>
        [DispId(0x68030003)]
        string ConvertLocalizationID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030003)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030003)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(0x68030002)]
        string ConvertDecimalSymbol { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030002)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030002)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(0x68030001)]
        string ConvertDateFormat { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030001)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030001)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(0x68030000)]
        string ConvertTimeFormat { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030000)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030000)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// The document is passed in/out by reference, so after the call the caller's variable may
        /// point at a different document object than the one passed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000A)]
        void SetupXMLToUniversal([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.MSXML.Interop.IXMLDOMDocument oXmlDocument);
        /// <summary>
        /// The three ID arguments here are VBA Collection objects, while SetupDbToLocal and both 2
        /// variants take ScrRun Dictionary objects, so callers must build the matching type.
        /// </summary>
        [DispId(0x6003000B), MethodImpl(MethodImplOptions.InternalCall)]
        void SetupDbToUniversal([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oDatabase, [MarshalAs(UnmanagedType.Interface), Out, In] ref Galtarix.VBA.Interop.Collection oBatchClassIDs, [In, MarshalAs(UnmanagedType.Interface), Out] ref Galtarix.VBA.Interop.Collection oDocClassIDs, [MarshalAs(UnmanagedType.Interface), In, Out] ref Galtarix.VBA.Interop.Collection oFieldDefIDs);
        [DispId(0x6003000C), MethodImpl(MethodImplOptions.InternalCall)]
        void RuntimeDbToUniversal([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oDatabase);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000D)]
        void SetupDbToLocal([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oDatabase, [MarshalAs(UnmanagedType.Interface), Out, In] ref Galtarix.ScrRun.Interop.Dictionary oBatchClassIDs, [MarshalAs(UnmanagedType.Interface), In, Out] ref Galtarix.ScrRun.Interop.Dictionary oDocClassIDs, [MarshalAs(UnmanagedType.Interface), In, Out] ref Galtarix.ScrRun.Interop.Dictionary oFieldDefIDs);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000E)]
        void RuntimeDbToLocal([Out, In, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oDatabase);
        /// <summary>
        /// This is the only method whose input is a plain string, passed in only as a BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000F)]
        void SetupXMLFileToLocal([In, MarshalAs(UnmanagedType.BStr)] string strXmlFile);
        /// <summary>
        /// Spelled out as get_/set_ methods rather than a C# property because the setter takes its
        /// value by reference, which a C# property setter cannot declare; the pair shares DispId
        /// 0x68030010.
        /// </summary>
        [DispId(0x68030010), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        int get_PubBatchDefID();
        /// <summary>
        /// The int is passed in/out, so the callee may write a value back into the caller's
        /// variable.
        /// </summary>
        [SpecialName, MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030010)]
        void set_PubBatchDefID([In, Out] ref int p0);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030011), SpecialName]
        int get_BatchID();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030011), SpecialName]
        void set_BatchID([In, Out] ref int p0);
        /// <summary>
        /// These four read-only properties have no setter, with DispIds counting down from
        /// 0x68030015 to 0x68030012.
        /// </summary>
        [DispId(0x68030015)]
        string UniversalLocalizationID { [DispId(0x68030015), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(0x68030014)]
        string UniversalDecimalSymbol { [DispId(0x68030014), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(0x68030013)]
        string UniversalDateFormat { [DispId(0x68030013), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(0x68030012)]
        string UniversalTimeFormat { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030012)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        /// <summary>
        /// Compared with SetupDbToUniversal, this adds a folder-class dictionary between the
        /// batch-class and document-class arguments; argument order must match the unmanaged
        /// signature, since COM binds by position.
        /// </summary>
        [DispId(0x60030018), MethodImpl(MethodImplOptions.InternalCall)]
        void SetupDbToUniversal2([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oDatabase, [In, MarshalAs(UnmanagedType.Interface), Out] ref Galtarix.ScrRun.Interop.Dictionary oBatchClassIDs, [In, MarshalAs(UnmanagedType.Interface), Out] ref Galtarix.ScrRun.Interop.Dictionary oFolderClassIds, [MarshalAs(UnmanagedType.Interface), In, Out] ref Galtarix.ScrRun.Interop.Dictionary oDocClassIDs, [In, MarshalAs(UnmanagedType.Interface), Out] ref Galtarix.ScrRun.Interop.Dictionary oFieldDefIDs);
        [DispId(0x60030019), MethodImpl(MethodImplOptions.InternalCall)]
        void SetupDbToLocal2([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oDatabase, [In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.ScrRun.Interop.Dictionary oBatchClassIDs, [In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.ScrRun.Interop.Dictionary oFolderClassIds, [MarshalAs(UnmanagedType.Interface), In, Out] ref Galtarix.ScrRun.Interop.Dictionary oDocClassIDs, [In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.ScrRun.Interop.Dictionary oFieldDefIDs);
        /// <summary>
        /// The bool is passed by reference and, by default for COM interface methods, marshalled as
        /// a VARIANT_BOOL, so the callee can also change the caller's variable.
        /// </summary>
        [DispId(0x6003001A), MethodImpl(MethodImplOptions.InternalCall)]
        void TranslateDb([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oDatabase, [In, Out] ref bool bToUniversal);
    }
}
