/*
 * Declares a COM interface, imported by GUID, that managed code uses to call into an external COM
 * object. None of its members has a managed body, so every call crosses into that object through a
 * runtime-callable wrapper and all behaviour lives on the COM side. One group of string properties
 * is read-only, a second group can also be set, and a third read-only group is prefixed
 * "Universal". The methods pass a database object by reference, sometimes with containers of IDs,
 * or pass an XML document or a file path. Two integer identifiers are exposed as explicit get/set
 * method pairs instead of properties.
 */
namespace Galtarix.DBCopy
{
    /// <summary>
    /// ComImport ties this interface to an existing COM interface ID. No InterfaceType attribute is
    /// given, so the runtime treats it as dual and early-bound calls go through the vtable. Member
    /// declaration order must therefore match the COM definition exactly: reordering, inserting or
    /// removing a member shifts every later slot and sends calls to the wrong method without any
    /// compile error.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("7E622611-BF3F-4F7F-91BA-58AA8B62612F")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(16)))]
    public interface clsRegionalConverter___v0
    {
        
        /// <summary>
        /// Late-bound IDispatch callers use the DispId given on the property, and it is repeated on
        /// the accessor. If the member is renamed in managed code, these IDs must stay unchanged.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1745027079)]
        string LocalizationID
        {
            // The getter's result is marshaled as a BSTR. The runtime turns it into a managed
            // string, so callers receive an ordinary string and have no unmanaged memory to
            // release.
            [global::System.Runtime.InteropServices.DispIdAttribute(1745027079)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// Each read is a separate call into the COM object, and nothing on the managed side caches
        /// the value. Repeated reads therefore reflect whatever the object reports at that moment.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1745027078)]
        string DecimalSymbol
        {
            [global::System.Runtime.InteropServices.DispIdAttribute(1745027078)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// This property has the same read-only shape as the two before it. Having no setter means
        /// the wrapper exposes no way to assign it from managed code.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1745027077)]
        string DateFormat
        {
            [global::System.Runtime.InteropServices.DispIdAttribute(1745027077)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// This is the last of the read-only group. The group runs from LocalizationID to here, and
        /// the DispIds descend by one per property in declaration order.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1745027076)]
        string TimeFormat
        {
            [global::System.Runtime.InteropServices.DispIdAttribute(1745027076)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// This is the first of four string properties that have both a getter and a setter, unlike
        /// the read-only group above. The COM object both reports and accepts these values.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1745027075)]
        string ConvertLocalizationID
        {
            [global::System.Runtime.InteropServices.DispIdAttribute(1745027075)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            // The setter shares the property's DispId. Its parameter is input-only and marshaled
            // as a BSTR, so the string goes to the COM object and nothing is copied back. A null
            // managed string arrives as a null BSTR.
            [global::System.Runtime.InteropServices.DispIdAttribute(1745027075)]
            [param: global::System.Runtime.InteropServices.InAttribute()]
            [param: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        /// <summary>
        /// This property has the same read-write pattern as ConvertLocalizationID. Because it is a
        /// separate property, assigning one Convert value does not change the others as far as this
        /// declaration shows.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1745027074)]
        string ConvertDecimalSymbol
        {
            [global::System.Runtime.InteropServices.DispIdAttribute(1745027074)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [global::System.Runtime.InteropServices.DispIdAttribute(1745027074)]
            [param: global::System.Runtime.InteropServices.InAttribute()]
            [param: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        /// <summary>
        /// This is a read-write string with the same marshaling as the other Convert properties.
        /// The getter returns a BSTR and the setter takes an input-only BSTR.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1745027073)]
        string ConvertDateFormat
        {
            [global::System.Runtime.InteropServices.DispIdAttribute(1745027073)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [global::System.Runtime.InteropServices.DispIdAttribute(1745027073)]
            [param: global::System.Runtime.InteropServices.InAttribute()]
            [param: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        /// <summary>
        /// This is the last Convert property. Its getter and setter both carry the property's
        /// DispId, so late-bound get and put calls reach the same dispatch member.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1745027072)]
        string ConvertTimeFormat
        {
            [global::System.Runtime.InteropServices.DispIdAttribute(1745027072)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [global::System.Runtime.InteropServices.DispIdAttribute(1745027072)]
            [param: global::System.Runtime.InteropServices.InAttribute()]
            [param: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        /// <summary>
        /// The document is passed by reference and marked In and Out. The COM object receives the
        /// interface pointer and can hand back a different document object, which then overwrites
        /// the caller's variable. A null reference is passed as a null interface pointer.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(0x6003000A)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetupXMLToUniversal([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.MSXML.Interop.IXMLDOMDocument oXmlDocument);
        
        /// <summary>
        /// This method takes the database plus three VBA Collection objects, in batch-class,
        /// document-class, then field-definition order. The vtable call is positional, so swapping
        /// two of these same-typed arguments compiles but passes the wrong IDs. All four arguments
        /// are by reference, so any of the caller's variables may be replaced on return.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(0x6003000B)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetupDbToUniversal([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.IKdoLib.KdoDatabase oDatabase, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.VBA.Interop.Collection oBatchClassIDs, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.VBA.Interop.Collection oDocClassIDs, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.VBA.Interop.Collection oFieldDefIDs);
        
        /// <summary>
        /// Only the database object is passed here, with no ID containers. As elsewhere, it is by
        /// reference and may be replaced by the COM object.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(0x6003000C)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void RuntimeDbToUniversal([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.IKdoLib.KdoDatabase oDatabase);
        
        /// <summary>
        /// Unlike SetupDbToUniversal, this method takes its three ID containers as Scripting
        /// Dictionary objects rather than VBA Collections. Callers cannot pass the same containers
        /// to both methods.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(0x6003000D)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetupDbToLocal([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.IKdoLib.KdoDatabase oDatabase, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.ScrRun.Interop.Dictionary oBatchClassIDs, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.ScrRun.Interop.Dictionary oDocClassIDs, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.ScrRun.Interop.Dictionary oFieldDefIDs);
        
        /// <summary>
        /// This method takes the database by reference and nothing else, just as
        /// RuntimeDbToUniversal does.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(0x6003000E)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void RuntimeDbToLocal([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.IKdoLib.KdoDatabase oDatabase);
        
        /// <summary>
        /// This is the only conversion method that takes plain data rather than a COM object. The
        /// path goes in as an input-only BSTR and nothing is returned, so a failing HRESULT reaches
        /// managed code only as an exception thrown by the interop layer.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(0x6003000F)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetupXMLFileToLocal([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string strXmlFile);
        
        /// <summary>
        /// This is declared as a SpecialName accessor method rather than a C# property because its
        /// setter takes the value by reference, which a property setter cannot express. Callers
        /// invoke get_ and set_ directly.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1745027088)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int get_PubBatchDefID();
        
        /// <summary>
        /// The new value is passed by reference and marked In and Out. The caller must supply a
        /// variable, not a literal, and the COM object can write a different number back into that
        /// variable during the set.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1745027088)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void set_PubBatchDefID([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] ref int value);
        
        /// <summary>
        /// This is the same accessor-pair pattern as PubBatchDefID, under its own DispId shared by
        /// the getter and setter.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1745027089)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int get_BatchID();
        
        /// <summary>
        /// As with set_PubBatchDefID, the integer is passed by reference, so the argument must be
        /// an assignable variable and may be changed on return.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1745027089)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void set_BatchID([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] ref int value);
        
        /// <summary>
        /// This is the first of four read-only Universal strings. None of them has a setter, which
        /// distinguishes them from the Convert properties that callers can assign.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1745027093)]
        string UniversalLocalizationID
        {
            [global::System.Runtime.InteropServices.DispIdAttribute(1745027093)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// This is read-only and marshaled as a BSTR, like the other Universal values.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1745027092)]
        string UniversalDecimalSymbol
        {
            [global::System.Runtime.InteropServices.DispIdAttribute(1745027092)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// This has the same shape as the other Universal getters. Each read is a fresh call into
        /// the COM object.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1745027091)]
        string UniversalDateFormat
        {
            [global::System.Runtime.InteropServices.DispIdAttribute(1745027091)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// This is the last Universal getter. Its DispId sits next to the other three, and the
        /// group descends in declaration order.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1745027090)]
        string UniversalTimeFormat
        {
            [global::System.Runtime.InteropServices.DispIdAttribute(1745027090)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// This method adds a folder-class dictionary in second position among the ID containers,
        /// between batch-class and document-class IDs. Code moving from SetupDbToUniversal must
        /// switch from Collection to Dictionary and insert this argument in the middle rather than
        /// append it.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(0x60030018)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetupDbToUniversal2([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.IKdoLib.KdoDatabase oDatabase, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.ScrRun.Interop.Dictionary oBatchClassIDs, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.ScrRun.Interop.Dictionary oFolderClassIds, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.ScrRun.Interop.Dictionary oDocClassIDs, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.ScrRun.Interop.Dictionary oFieldDefIDs);
        
        /// <summary>
        /// This method has the same five-argument layout and container types as
        /// SetupDbToUniversal2, so the same set of dictionaries fits both, with folder-class IDs
        /// again second. Every argument is by reference and may be replaced.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(0x60030019)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetupDbToLocal2([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.IKdoLib.KdoDatabase oDatabase, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.ScrRun.Interop.Dictionary oBatchClassIDs, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.ScrRun.Interop.Dictionary oFolderClassIds, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.ScrRun.Interop.Dictionary oDocClassIDs, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.ScrRun.Interop.Dictionary oFieldDefIDs);
        
        /// <summary>
        /// The direction flag is passed by reference with no MarshalAs, so it uses the COM interop
        /// default for bool, which is VARIANT_BOOL. The COM object may write a new value back into
        /// it. Callers should not assume the variable still holds the value they passed.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(0x6003001A)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void TranslateDb([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] ref global::Galtarix.IKdoLib.KdoDatabase oDatabase, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OutAttribute()] ref bool bToUniversal);
    }
}
