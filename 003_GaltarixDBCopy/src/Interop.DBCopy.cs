/*
 * Declares a managed view of a COM interface that the runtime binds to an existing COM object. No
 * member has a managed body: each is an InternalCall stub that the runtime forwards to the COM
 * object. The members fall into four groups: read-only string properties, read/write Convert
 * string properties, read-only Universal string properties, and void methods that take databases,
 * XML documents, a file path or ID collections. There is no InterfaceType attribute, so the
 * runtime treats the interface as dual and calls go through vtable slots in declaration order.
 * Reordering, adding or removing members therefore shifts every later slot, even though the
 * DispIds stay the same.
 */
#pragma warning disable CS1591

namespace Galtarix.DBCopy
{
    using Galtarix.IKdoLib;
    using Galtarix.ScrRun.Interop;
    using Galtarix.MSXML.Interop;
    using Galtarix.VBA.Interop;
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    /// <summary>
    /// The Guid is the interface ID used when a COM object is cast to this type; if the object does
    /// not expose that ID, the cast throws InvalidCastException.
    /// </summary>
    [Guid("AE166EC6-7BDE-4ED4-9DD6-0683C5B0D7B5")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface clsRegionalConverter
    {
        
        /// <summary>
        /// This and the next three properties have only a getter that returns a BSTR marshalled to
        /// a string, so assigning to them does not compile.
        /// </summary>
        [DispId(0x68030007)]
        string LocalizationID
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(0x68030007)]
            get;
        }
        
        [DispId(0x68030006)]
        string DecimalSymbol
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(0x68030006)]
            get;
        }
        
        [DispId(0x68030005)]
        string DateFormat
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(0x68030005)]
            get;
        }
        
        [DispId(0x68030004)]
        string TimeFormat
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(0x68030004)]
            get;
        }
        
        /// <summary>
        /// This and the next three Convert properties are read/write; the getter and setter share
        /// one DispId because COM property get and put use the same dispatch ID. The setter hands
        /// the string in as a BSTR.
        /// </summary>
        [DispId(0x68030003)]
        string ConvertLocalizationID
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(0x68030003)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            [param: MarshalAs(UnmanagedType.BStr)]
            [DispId(0x68030003)]
            set;
        }
        
        [DispId(0x68030002)]
        string ConvertDecimalSymbol
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(0x68030002)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            [param: MarshalAs(UnmanagedType.BStr)]
            [DispId(0x68030002)]
            set;
        }
        
        [DispId(0x68030001)]
        string ConvertDateFormat
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(0x68030001)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            [param: MarshalAs(UnmanagedType.BStr)]
            [DispId(0x68030001)]
            set;
        }
        
        [DispId(0x68030000)]
        string ConvertTimeFormat
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(0x68030000)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In()]
            [param: MarshalAs(UnmanagedType.BStr)]
            [DispId(0x68030000)]
            set;
        }
        
        /// <summary>
        /// With ref and In/Out, the COM side gets the caller's interface pointer and the marshaller
        /// copies back whatever pointer it leaves, so the caller's variable may refer to a
        /// different object after the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003000a)]
        void SetupXMLToUniversal(
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref IXMLDOMDocument oXmlDocument);
        
        /// <summary>
        /// This overload takes Collection objects for the three ID sets, while SetupDbToLocal takes
        /// Dictionary objects. The two types are not interchangeable here, so the caller must build
        /// the matching kind.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003000b)]
        void SetupDbToUniversal(
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref KdoDatabase oDatabase, 
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref Collection oBatchClassIDs, 
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref Collection oDocClassIDs, 
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref Collection oFieldDefIDs);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003000c)]
        void RuntimeDbToUniversal(
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref KdoDatabase oDatabase);
        
        /// <summary>
        /// The three ID dictionaries are positional: batch class, document class, then field
        /// definition. Swapping two arguments of the same type still compiles.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003000d)]
        void SetupDbToLocal(
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref KdoDatabase oDatabase, 
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref Dictionary oBatchClassIDs, 
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref Dictionary oDocClassIDs, 
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref Dictionary oFieldDefIDs);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003000e)]
        void RuntimeDbToLocal(
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref KdoDatabase oDatabase);
        
        /// <summary>
        /// Unlike the other conversion methods, this one receives a plain path string, passed in
        /// only, as a BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003000f)]
        void SetupXMLFileToLocal(
            [MarshalAs(UnmanagedType.BStr)] [In()] string strXmlFile);
        
        /// <summary>
        /// C# property syntax cannot declare a setter whose value is passed by ref, so the
        /// PubBatchDefID accessors appear as explicit get_/set_ methods. They share DispId
        /// 0x68030010 and are called as ordinary methods.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(0x68030010)]
        int get_PubBatchDefID();
        
        /// <summary>
        /// The value is passed by reference, so the COM side can change the caller's int.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(0x68030010)]
        void set_PubBatchDefID(
            [In()] [Out()] ref int p0);
        
        /// <summary>
        /// BatchID follows the same get_/set_ pattern as PubBatchDefID under DispId 0x68030011,
        /// with the setter again taking its int by reference.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(0x68030011)]
        int get_BatchID();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(0x68030011)]
        void set_BatchID(
            [In()] [Out()] ref int p0);
        
        /// <summary>
        /// These four Universal properties are read-only strings, like the first group, and differ
        /// only in their DispIds.
        /// </summary>
        [DispId(0x68030015)]
        string UniversalLocalizationID
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(0x68030015)]
            get;
        }
        
        [DispId(0x68030014)]
        string UniversalDecimalSymbol
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(0x68030014)]
            get;
        }
        
        [DispId(0x68030013)]
        string UniversalDateFormat
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(0x68030013)]
            get;
        }
        
        [DispId(0x68030012)]
        string UniversalTimeFormat
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            [DispId(0x68030012)]
            get;
        }
        
        /// <summary>
        /// The 2 variants add a folder class ID dictionary between the batch class and document
        /// class dictionaries and use Dictionary for every ID set. Callers moving from the older
        /// overload must insert that argument in the right position.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030018)]
        void SetupDbToUniversal2(
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref KdoDatabase oDatabase, 
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref Dictionary oBatchClassIDs, 
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref Dictionary oFolderClassIds, 
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref Dictionary oDocClassIDs, 
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref Dictionary oFieldDefIDs);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030019)]
        void SetupDbToLocal2(
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref KdoDatabase oDatabase, 
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref Dictionary oBatchClassIDs, 
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref Dictionary oFolderClassIds, 
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref Dictionary oDocClassIDs, 
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref Dictionary oFieldDefIDs);
        
        /// <summary>
        /// The bool is passed by reference and marshalled by default as a COM VARIANT_BOOL pointer,
        /// so the COM side may change the caller's flag as well as replace the database reference.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x6003001a)]
        void TranslateDb(
            [MarshalAs(UnmanagedType.Interface)] [In()] [Out()] ref KdoDatabase oDatabase, 
            [In()] [Out()] ref bool bToUniversal);
    }
}
