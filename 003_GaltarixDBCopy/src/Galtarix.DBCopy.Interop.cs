/*
 * Wraps a native COM object for .NET callers. Each member is an extern InternalCall stub that the
 * runtime forwards, by its DispId, to the object created from the class Guid, so no logic runs in
 * managed code. Callers set options through the set_ accessors and the RemoteSite property, then
 * call the Export, Import, Mark, GetNames and Clean methods. Those take KdoDatabase objects, file
 * paths and batch IDs. Any parameter declared [In, Out] ref is copied back after the call, so the
 * caller's database, path and ID variables may hold new values afterward.
 */
namespace Galtarix.DBCopy
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using Galtarix.ACIS.IDTranslation;
    using Galtarix.IKdoLib;
    using Galtarix.VBA.Interop;

    /// <summary>
    /// ComImport with TypeLibType FCanCreate lets new DbXmlConverterClass() create the native
    /// object through the CLSID in Guid. ClassInterfaceType.None means no class interface is
    /// generated, so members are reached only through the implemented interfaces. The
    /// ComSourceInterfaces string lists event source interfaces: each name ends with one null
    /// character and the list ends with a second.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("Galtarix.DBCopy.__DbXmlConverter\0\0"), Guid("8F845333-5439-425E-944F-BC269C61AB21"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class DbXmlConverterClass : _DbXmlConverter, DbXmlConverter, __DbXmlConverter_Event
    {
        /// <summary>
        /// The ID is passed by value, so nothing is written back to the caller, unlike most methods
        /// in this class.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002f)]
        public virtual extern void AddDocID([In] int lDocID);
        /// <summary>
        /// Both database arguments are BSTR paths passed by value, not KdoDatabase objects. Only
        /// the two batch IDs are [In, Out] and can change in the caller's variables.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030039)]
        public virtual extern void CleanDAODatabase([In, MarshalAs(UnmanagedType.BStr)] string strSrcDb, [In, MarshalAs(UnmanagedType.BStr)] string strDestDb, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// The database, the name collection and the file path are all passed by value. The
        /// collection travels as a COM interface pointer, so the native side works on the caller's
        /// object, not on a copy.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003005c)]
        public virtual extern void ExportBatchDefRights([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase db, [In, MarshalAs(UnmanagedType.Interface)] Galtarix.VBA.Interop.Collection oCollBatchDefNames, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile);
        /// <summary>
        /// The only argument is the path, and it is passed by reference. The native method may
        /// replace the string held in the caller's variable.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002b)]
        public virtual extern void ExportMarkedSetupObjects([In, Out, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile);
        /// <summary>
        /// The database is passed by reference, so the caller's KdoDatabase variable may point to a
        /// different object after the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001f)]
        public virtual extern void ExportRuntimeBatchOnlyToXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001b)]
        public virtual extern void ExportRuntimeDataDefinition([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strDefFile);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001c)]
        public virtual extern void ExportRuntimeDocDataDefinition([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strDefFile);
        /// <summary>
        /// Unlike ExportRuntimeToXml, the database is passed by value. Leaving out lFirstDoc or
        /// lLastDoc sends -1 for that argument.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        public virtual extern void ExportRuntimeDocsToXml([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID, [In] int lFirstDoc = -1, [In] int lLastDoc = -1);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001e)]
        public virtual extern void ExportRuntimeToXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        public virtual extern void ExportSetupDataDefinition([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strDefFile);
        /// <summary>
        /// Unlike ExportRuntimeToXml, the XML path is passed by reference here, so the caller's
        /// path string may be rewritten along with the two batch IDs.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001d)]
        public virtual extern void ExportSetupToXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// get_AllowCopyCustomModules and set_AllowCopyCustomModules share DispId 0x68030056, which
        /// is how dispatch ties the two accessors to one property, and SpecialName marks them as
        /// accessors. The same get/set pairing by shared DispId holds for every get_ method from
        /// here to get_UseUniversalFormat.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030056)]
        public virtual extern bool get_AllowCopyCustomModules();
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000e)]
        public virtual extern bool get_AllowReleaseScripts();
        /// <summary>
        /// The return value is marshaled as a COM interface pointer, so the caller gets a reference
        /// to the native object's cache rather than a managed copy.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030007)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern clsBatchStatCache get_BatchCache();
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000c)]
        public virtual extern bool get_ClearPubDate();
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000f)]
        public virtual extern bool get_CopySamples();
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030010)]
        public virtual extern bool get_CopySblScripts();
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000d)]
        public virtual extern bool get_IncrementCounters();
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030014)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_MappingFile();
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803003b)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Collection get_OldNameCollection();
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030046)]
        public virtual extern bool get_SaveAcisIdMap();
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803003a)]
        public virtual extern bool get_UseUniversalFormat();
        /// <summary>
        /// Mirrors ExportBatchDefRights with the same three by-value arguments. Here the collection
        /// argument is named for batch definitions rather than their names.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003005d)]
        public virtual extern void ImportBatchDefRights([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase db, [In, MarshalAs(UnmanagedType.Interface)] Galtarix.VBA.Interop.Collection oCollBatchDefs, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile);
        /// <summary>
        /// This method and ImportMarkedSetupObjectsKdo have identical signatures but different
        /// DispIds (0x60030029 and 0x6003002a). Calling one in place of the other reaches a
        /// different native method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030029)]
        public virtual extern void ImportMarkedSetupObjects([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002a)]
        public virtual extern void ImportMarkedSetupObjectsKdo([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030026)]
        public virtual extern void ImportRuntimeBatchOnlyFromXml([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// Same argument layout as ExportRuntimeDocsToXml, including the -1 defaults when lFirstDoc
        /// or lLastDoc is left out.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        public virtual extern void ImportRuntimeDocsFromXml([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID, [In] int lFirstDoc = -1, [In] int lLastDoc = -1);
        /// <summary>
        /// Source and destination databases are both [In, Out], and both batch IDs may be written
        /// back.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        public virtual extern void ImportRuntimeFromDb([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbDest, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// Differs from ImportRuntimeFromDb in splitting the batch-definition ID. Only the source
        /// ID is [In, Out]; the destination ID is passed by value and never changes in the caller.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030040)]
        public virtual extern void ImportRuntimeFromDb2([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbDest, [In, Out] ref int lSrcPubBatchDefID, [In] int lDestPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// All four IDs are passed except the source batch-definition ID, which stays by reference.
        /// The two batch IDs are by value here, so neither is written back, unlike in
        /// ImportRuntimeFromDb2.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030045)]
        public virtual extern void ImportRuntimeFromDb3([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbDest, [In, Out] ref int lSrcPubBatchDefID, [In] int lDestPubBatchDefID, [In] int lSrcBatchID, [In] int lDestBatchID);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        public virtual extern void ImportRuntimeFromXml([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// Takes one batch-definition ID and no batch ID, unlike the runtime import methods.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        public virtual extern void ImportSetupFromDb([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbDest, [In, Out] ref int lPubBatchDefID);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        public virtual extern void ImportSetupFromXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID);
        /// <summary>
        /// The database is passed by reference, so the caller's variable may be replaced by the
        /// native side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        public virtual extern void Initialize([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb);
        /// <summary>
        /// All three arguments are [In, Out], including the table and object names. The caller's
        /// string variables may change after the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030028)]
        public virtual extern void MarkMdbSetupObject([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strTable, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strName);
        /// <summary>
        /// Same as MarkMdbSetupObject, except that an XML file path stands in for the database. All
        /// three strings may be rewritten.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030027)]
        public virtual extern void MarkXmlSetupObject([In, Out, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strTable, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strName);
        /// <summary>
        /// Both the schema object and the path are passed by value, so nothing here is written
        /// back.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030030)]
        public virtual extern void SchemaGenerate([In, MarshalAs(UnmanagedType.Interface)] DorvolinSchema oSchema, [In, MarshalAs(UnmanagedType.BStr)] string strPath);
        /// <summary>
        /// Returns a collection that belongs to the native side. The table name and database are
        /// passed by reference and may be rewritten.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002d)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Collection GetNamesFromMdb([In, Out, MarshalAs(UnmanagedType.BStr)] ref string strTable, [In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb);
        /// <summary>
        /// dbSrc is marked Optional with IDispatchConstant, so COM callers may leave it out. The
        /// table and XML path are still by reference.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002e)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Collection GetNamesFromXml([In, Out, MarshalAs(UnmanagedType.BStr)] ref string strTable, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile, [In, Out, Optional, MarshalAs(UnmanagedType.Interface), IDispatchConstant] ref KdoDatabase dbSrc);
        /// <summary>
        /// The database is the only argument and is marked Optional in the same way as dbSrc in
        /// GetNamesFromXml.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002c)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern Collection GetValidSetupObjects([In, Out, Optional, MarshalAs(UnmanagedType.Interface), IDispatchConstant] ref KdoDatabase oKdoDb);
        /// <summary>
        /// The result is marshaled as a COM interface pointer to a map collection held by the
        /// native object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030055)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern AcisMapInfoCollection GetAcisIdMapCollection();
        /// <summary>
        /// Every set_ method from here on takes its value as [In, Out] ref, including the boolean
        /// ones. A C# caller must pass a variable rather than a literal, and the native side may
        /// write that variable back.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030056)]
        public virtual extern void set_AllowCopyCustomModules([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000e)]
        public virtual extern void set_AllowReleaseScripts([In, Out] ref bool p0);
        /// <summary>
        /// The cache is passed by reference as an interface pointer, so the caller's variable may
        /// be replaced after the assignment.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030007)]
        public virtual extern void set_BatchCache([In, Out, MarshalAs(UnmanagedType.Interface)] ref clsBatchStatCache p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000c)]
        public virtual extern void set_ClearPubDate([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000f)]
        public virtual extern void set_CopySamples([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030010)]
        public virtual extern void set_CopySblScripts([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000d)]
        public virtual extern void set_IncrementCounters([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030014)]
        public virtual extern void set_MappingFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        /// <summary>
        /// The collection is passed by reference as an interface pointer. It pairs with
        /// get_OldNameCollection under DispId 0x6803003b.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803003b)]
        public virtual extern void set_OldNameCollection([In, Out, MarshalAs(UnmanagedType.Interface)] ref Collection p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030046)]
        public virtual extern void set_SaveAcisIdMap([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803003a)]
        public virtual extern void set_UseUniversalFormat([In, Out] ref bool p0);
        /// <summary>
        /// From here on, most set_ accessors have no matching get_ in this class: LogFile, Cancel,
        /// TransferMode, the four path setters, CheckConsistency, DatabaseType, DataDefinitionType
        /// and both definition-file setters. These values can be written but not read back through
        /// this wrapper.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030013)]
        public virtual extern void set_LogFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030012)]
        public virtual extern void set_Cancel([In, Out] ref bool p0);
        /// <summary>
        /// The enum value is passed by reference like the other setters, so the caller's variable
        /// may be updated.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030011)]
        public virtual extern void set_TransferMode([In, Out] ref DorvolinAcTransferModes p0);
        /// <summary>
        /// This and the next three setters take the source and destination paths as separate
        /// properties with consecutive DispIds. Each is a by-reference BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000B)]
        public virtual extern void set_SourceExternalFilesPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000A)]
        public virtual extern void set_DestExternalFilesPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030009)]
        public virtual extern void set_SourceOcrDictionaryPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030008)]
        public virtual extern void set_DestOcrDictionaryPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        /// <summary>
        /// A read-only property whose extern get accessor carries the same DispId as the property.
        /// Reading it returns the native collection as an interface pointer.
        /// </summary>
        [DispId(0x68030006)]
        public virtual extern Galtarix.VBA.Interop.Collection BatchDefsModified {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030006)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030005)]
        public virtual extern void set_CheckConsistency([In, Out] ref bool p0);
        /// <summary>
        /// Read-only in the same way as BatchDefsModified, with no setter. Changes to the document
        /// IDs have to go through the native object, for example AddDocID.
        /// </summary>
        [DispId(0x68030004)]
        public virtual extern Galtarix.VBA.Interop.Collection DocIDs {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030004)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }
        /// <summary>
        /// Like the other setters, it takes the enum value by reference.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030003)]
        public virtual extern void set_DatabaseType([In, Out] ref DorvolinAcDatabaseType p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030002)]
        public virtual extern void set_DataDefinitionType([In, Out] ref DorvolinAcXmlDataDefType p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030001)]
        public virtual extern void set_ExportDataDefinitionFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030000)]
        public virtual extern void set_ExportDocDataDefinitionFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        /// <summary>
        /// RemoteSite is the only property here with both get and set declared as a C# property.
        /// Its setter takes the value [In] by value, so it can be assigned directly, for example
        /// converter.RemoteSite = true, with no variable needed.
        /// </summary>
        [DispId(0x68030057)]
        public virtual extern bool RemoteSite {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030057)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030057)]
            [param: In]
            set;
        }
    }
}
