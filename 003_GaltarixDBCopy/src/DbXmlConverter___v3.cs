/*
 * Declares the managed binding for a COM object that converts database content between KdoDatabase
 * objects and XML or schema files. The binding does no work in managed code: every member is an
 * InternalCall stub that forwards to the COM object. Callers first set options through property
 * accessors, such as file paths, copy flags, the transfer mode and the database and
 * data-definition types. They then call export, import, mark and schema methods, each of which
 * receives the databases and file names it acts on. Values set through the accessors live inside
 * the COM instance and are shared by every later call on it.
 */
namespace Galtarix.DBCopy
{

    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Because of ComImport and the Guid, the runtime supplies no body for these members and calls
    /// the COM object through its vtable in declaration order. Reordering, inserting or removing
    /// members therefore sends calls to the wrong slot. FHidden only hides the interface from
    /// type-library browsers.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FHidden), ComConversionLoss, Guid("2A6FAC3A-D6E0-4199-A4F1-0C29C3B79256")]
    public interface DbXmlConverter___v3
    {
        /// <summary>
        /// The database is passed [In, Out] by ref, so the COM side may replace the caller's
        /// reference on return. Every export and import method below also takes its database
        /// explicitly, so nothing in this interface shows that the others depend on this call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        void Initialize([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb);
        /// <summary>
        /// A getter and its setter share one DispId and are marked SpecialName, which makes them
        /// accessors of a single COM property rather than two methods. Strings cross the boundary
        /// as BSTRs.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030014), SpecialName]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_MappingFile();
        /// <summary>
        /// Setters take their value by ref, in the style of VB ByRef. A C# caller must pass an
        /// assignable variable, and the COM side is able to change it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030014)]
        void set_MappingFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        /// <summary>
        /// No getter is declared for LogFile, so a value set here cannot be read back through this
        /// interface. The same holds for Cancel, TransferMode, the four path properties,
        /// CheckConsistency, DatabaseType, DataDefinitionType and both export definition files.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030013)]
        void set_LogFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030012)]
        void set_Cancel([In, Out] ref bool p0);
        /// <summary>
        /// The enum crosses the boundary as its underlying integer, so the managed enum values must
        /// match the ones the COM object expects.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030011)]
        void set_TransferMode([In, Out] ref DorvolinAcTransferModes p0);
        /// <summary>
        /// For CopySblScripts the setter is declared before the getter, while MappingFile declares
        /// the getter first. This order follows the vtable and must not be made uniform.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030010), SpecialName]
        void set_CopySblScripts([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030010), SpecialName]
        bool get_CopySblScripts();
        [DispId(0x6803000F), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        void set_CopySamples([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000F), SpecialName]
        bool get_CopySamples();
        [DispId(0x6803000E), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        void set_AllowReleaseScripts([In, Out] ref bool p0);
        [SpecialName, MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000E)]
        bool get_AllowReleaseScripts();
        [DispId(0x6803000D), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        void set_IncrementCounters([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000D), SpecialName]
        bool get_IncrementCounters();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000C), SpecialName]
        void set_ClearPubDate([In, Out] ref bool p0);
        [SpecialName, MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000C)]
        bool get_ClearPubDate();
        /// <summary>
        /// SourceExternalFilesPath and the three path setters after it each hold one BSTR and are
        /// write-only.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000B)]
        void set_SourceExternalFilesPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000A)]
        void set_DestExternalFilesPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030009)]
        void set_SourceOcrDictionaryPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030008)]
        void set_DestOcrDictionaryPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        /// <summary>
        /// BatchCache can be both read and replaced. The setter passes the interface by ref, so the
        /// caller's variable may hold a different object when the call returns.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030007)]
        [return: MarshalAs(UnmanagedType.Interface)]
        clsBatchStatCache get_BatchCache();
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030007)]
        void set_BatchCache([In, Out, MarshalAs(UnmanagedType.Interface)] ref clsBatchStatCache p0);
        /// <summary>
        /// This is a read-only C# property whose getter is the COM accessor. It returns a VBA
        /// Collection, so lookups follow that type's rules, including 1-based indexing.
        /// </summary>
        [DispId(0x68030006)]
        Galtarix.VBA.Interop.Collection BatchDefsModified {
            [DispId(0x68030006), MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030005)]
        void set_CheckConsistency([In, Out] ref bool p0);

        /// <summary>
        /// DocIDs is read-only, and the only member that takes a document ID is AddDocID. No member
        /// here removes or clears entries.
        /// </summary>
        [DispId(0x68030004)]
        Galtarix.VBA.Interop.Collection DocIDs {
            [DispId(0x68030004), MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030003)]
        void set_DatabaseType([In, Out] ref DorvolinAcDatabaseType p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030002)]
        void set_DataDefinitionType([In, Out] ref DorvolinAcXmlDataDefType p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030001)]
        void set_ExportDataDefinitionFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030000)]
        void set_ExportDocDataDefinitionFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);

        /// <summary>
        /// The definition file name is passed by value, so this method cannot return a changed path
        /// to the caller.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001A)]
        void ExportSetupDataDefinition([MarshalAs(UnmanagedType.Interface), In, Out] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strDefFile);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001B)]
        void ExportRuntimeDataDefinition([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strDefFile);
        [DispId(0x6003001C), MethodImpl(MethodImplOptions.InternalCall)]
        void ExportRuntimeDocDataDefinition([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strDefFile);
        /// <summary>
        /// Unlike the runtime export variants, ExportSetupToXml takes the XML file name by ref.
        /// Both IDs are in/out, so pass variables and read them after the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001D)]
        void ExportSetupToXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [Out, In, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile, [Out, In] ref int lPubBatchDefID, [Out, In] ref int lBatchID);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001E)]
        void ExportRuntimeToXml([Out, In, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [MarshalAs(UnmanagedType.BStr), In] string strXmlFile, [Out, In] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// ExportRuntimeBatchOnlyToXml has the same parameter shape as ExportRuntimeToXml, but it
        /// is bound to its own vtable slot.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001F)]
        void ExportRuntimeBatchOnlyToXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [MarshalAs(UnmanagedType.BStr), In] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// The database is passed by value here, so the caller's reference cannot be replaced. When
        /// lFirstDoc and lLastDoc are omitted, the call sends -1 for each.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        void ExportRuntimeDocsToXml([In, MarshalAs(UnmanagedType.Interface)] Galtarix.IKdoLib.KdoDatabase oKdoDb, [MarshalAs(UnmanagedType.BStr), In] string strXmlFile, [Out, In] ref int lPubBatchDefID, [In, Out] ref int lBatchID, [In] int lFirstDoc = -1, [In] int lLastDoc = -1);
        /// <summary>
        /// ImportSetupFromXml returns only lPubBatchDefID through its ref argument and has no batch
        /// ID parameter.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        void ImportSetupFromXml([Out, In, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [MarshalAs(UnmanagedType.BStr), In] string strXmlFile, [Out, In] ref int lPubBatchDefID);
        /// <summary>
        /// This import takes the database by value and the file name by value. Only the two IDs
        /// come back through ref.
        /// </summary>
        [DispId(0x60030022), MethodImpl(MethodImplOptions.InternalCall)]
        void ImportRuntimeFromXml([MarshalAs(UnmanagedType.Interface), In] Galtarix.IKdoLib.KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [Out, In] ref int lPubBatchDefID, [Out, In] ref int lBatchID);
        /// <summary>
        /// Both source and destination databases are [In, Out] by ref, so the COM side may replace
        /// either reference.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        void ImportSetupFromDb([Out, In, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbSrc, [Out, In, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbDest, [Out, In] ref int lPubBatchDefID);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        void ImportRuntimeFromDb([Out, In, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbSrc, [Out, In, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbDest, [Out, In] ref int lPubBatchDefID, [Out, In] ref int lBatchID);
        /// <summary>
        /// The document-range defaults here mirror ExportRuntimeDocsToXml: when the last two
        /// arguments are omitted, -1 is passed for each.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        void ImportRuntimeDocsFromXml([MarshalAs(UnmanagedType.Interface), In] Galtarix.IKdoLib.KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [Out, In] ref int lPubBatchDefID, [Out, In] ref int lBatchID, [In] int lFirstDoc = -1, [In] int lLastDoc = -1);
        [DispId(0x60030026), MethodImpl(MethodImplOptions.InternalCall)]
        void ImportRuntimeBatchOnlyFromXml([In, MarshalAs(UnmanagedType.Interface)] Galtarix.IKdoLib.KdoDatabase oKdoDb, [MarshalAs(UnmanagedType.BStr), In] string strXmlFile, [Out, In] ref int lPubBatchDefID, [Out, In] ref int lBatchID);
        /// <summary>
        /// All three strings are in/out BSTRs, so each argument must be a variable. The call may
        /// also rewrite them.
        /// </summary>
        [DispId(0x60030027), MethodImpl(MethodImplOptions.InternalCall)]
        void MarkXmlSetupObject([Out, In, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile, [MarshalAs(UnmanagedType.BStr), Out, In] ref string strTable, [Out, In, MarshalAs(UnmanagedType.BStr)] ref string strName);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030028)]
        void MarkMdbSetupObject([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr), Out] ref string strTable, [MarshalAs(UnmanagedType.BStr), Out, In] ref string strName);
        /// <summary>
        /// These two methods take only a database. No names are passed in, so any link to earlier
        /// MarkXmlSetupObject or MarkMdbSetupObject calls would have to be state held inside the
        /// COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030029)]
        void ImportMarkedSetupObjects([Out, In, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002A)]
        void ImportMarkedSetupObjectsKdo([Out, In, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb);
        /// <summary>
        /// Only the XML file name is passed, by ref. The objects to export are not supplied in this
        /// call.
        /// </summary>
        [DispId(0x6003002B), MethodImpl(MethodImplOptions.InternalCall)]
        void ExportMarkedSetupObjects([MarshalAs(UnmanagedType.BStr), Out, In] ref string strXmlFile);
        /// <summary>
        /// The database argument is marked Optional and IDispatchConstant, so it may be omitted
        /// when calling through COM.
        /// </summary>
        [DispId(0x6003002C), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Galtarix.VBA.Interop.Collection GetValidSetupObjects([MarshalAs(UnmanagedType.Interface), Out, In, IDispatchConstant, Optional] ref Galtarix.IKdoLib.KdoDatabase oKdoDb);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002D)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Galtarix.VBA.Interop.Collection GetNamesFromMdb([In, Out, MarshalAs(UnmanagedType.BStr)] ref string strTable, [MarshalAs(UnmanagedType.Interface), Out, In] ref Galtarix.IKdoLib.KdoDatabase oKdoDb);
        /// <summary>
        /// The table and XML file are required in/out strings. The trailing source database is
        /// optional, as in GetValidSetupObjects.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002E)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Galtarix.VBA.Interop.Collection GetNamesFromXml([Out, In, MarshalAs(UnmanagedType.BStr)] ref string strTable, [MarshalAs(UnmanagedType.BStr), Out, In] ref string strXmlFile, [Optional, IDispatchConstant, MarshalAs(UnmanagedType.Interface), Out, In] ref Galtarix.IKdoLib.KdoDatabase dbSrc);
        /// <summary>
        /// The document ID is passed by value, so the caller's value is never changed.
        /// </summary>
        [DispId(0x6003002F), MethodImpl(MethodImplOptions.InternalCall)]
        void AddDocID([In] int lDocID);
        /// <summary>
        /// SchemaGenerate takes a schema object and an output path, both by value, and no
        /// KdoDatabase.
        /// </summary>
        [DispId(0x60030030), MethodImpl(MethodImplOptions.InternalCall)]
        void SchemaGenerate([MarshalAs(UnmanagedType.Interface), In] Galtarix.IKdoLib.DorvolinSchema oSchema, [MarshalAs(UnmanagedType.BStr), In] string strPath);
        /// <summary>
        /// CleanDAODatabase names both databases by file path strings instead of KdoDatabase
        /// objects. It returns IDs through the two ref integers.
        /// </summary>
        [DispId(0x60030039), MethodImpl(MethodImplOptions.InternalCall)]
        void CleanDAODatabase([MarshalAs(UnmanagedType.BStr), In] string strSrcDb, [MarshalAs(UnmanagedType.BStr), In] string strDestDb, [Out, In] ref int lPubBatchDefID, [Out, In] ref int lBatchID);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803003A)]
        bool get_UseUniversalFormat();
        /// <summary>
        /// The UseUniversalFormat getter and setter share a DispId. As with the other setters, the
        /// flag is passed by ref.
        /// </summary>
        [SpecialName, DispId(0x6803003A), MethodImpl(MethodImplOptions.InternalCall)]
        void set_UseUniversalFormat([In, Out] ref bool p0);
        /// <summary>
        /// OldNameCollection can be both read and replaced. The setter passes the Collection by
        /// ref, so the caller's variable may be reassigned.
        /// </summary>
        [DispId(0x6803003B), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        void set_OldNameCollection([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.VBA.Interop.Collection p0);
        [DispId(0x6803003B), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        Galtarix.VBA.Interop.Collection get_OldNameCollection();
        /// <summary>
        /// ImportRuntimeFromDb2 splits the publication ID into a ref source value and a by-value
        /// destination value. Only lSrcPubBatchDefID and lBatchID can come back changed.
        /// </summary>
        [DispId(0x60030040), MethodImpl(MethodImplOptions.InternalCall)]
        void ImportRuntimeFromDb2([MarshalAs(UnmanagedType.Interface), In, Out] ref Galtarix.IKdoLib.KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbDest, [Out, In] ref int lSrcPubBatchDefID, [In] int lDestPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// ImportRuntimeFromDb3 passes both batch IDs by value, so no batch ID comes back to the
        /// caller. Of the integers, only lSrcPubBatchDefID is still by ref.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030045)]
        void ImportRuntimeFromDb3([MarshalAs(UnmanagedType.Interface), In, Out] ref Galtarix.IKdoLib.KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbDest, [Out, In] ref int lSrcPubBatchDefID, [In] int lDestPubBatchDefID, [In] int lSrcBatchID, [In] int lDestBatchID);
        /// <summary>
        /// SaveAcisIdMap is a read-write flag, and GetAcisIdMapCollection is a separate method that
        /// returns a collection object. This interface does not tie the two together.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030046), SpecialName]
        bool get_SaveAcisIdMap();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030046), SpecialName]
        void set_SaveAcisIdMap([In, Out] ref bool p0);
        [DispId(0x60030055), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Galtarix.ACIS.IDTranslation.AcisMapInfoCollection GetAcisIdMapCollection();
        /// <summary>
        /// RemoteSite is the only declared C# property with a setter. Its setter takes the value by
        /// plain In rather than by ref, so callers can assign a literal.
        /// </summary>
        [DispId(0x68030057)]
        bool RemoteSite { [DispId(0x68030057), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(0x68030057), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
        /// <summary>
        /// AllowCopyCustomModules follows the setter-then-getter accessor layout used by the other
        /// flag pairs.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030056), SpecialName]
        void set_AllowCopyCustomModules([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030056)]
        bool get_AllowCopyCustomModules();
        /// <summary>
        /// Every argument is by value. The rights export receives batch definitions as a VBA
        /// Collection of names, together with the target XML file.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003005C)]
        void ExportBatchDefRights([MarshalAs(UnmanagedType.Interface), In] Galtarix.IKdoLib.KdoDatabase db, [MarshalAs(UnmanagedType.Interface), In] Galtarix.VBA.Interop.Collection oCollBatchDefNames, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile);
        /// <summary>
        /// The import mirrors the export but receives its Collection under a different parameter
        /// name. All three arguments are by value, so none of them is changed for the caller.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003005D)]
        void ImportBatchDefRights([MarshalAs(UnmanagedType.Interface), In] Galtarix.IKdoLib.KdoDatabase db, [In, MarshalAs(UnmanagedType.Interface)] Galtarix.VBA.Interop.Collection oCollBatchDefs, [MarshalAs(UnmanagedType.BStr), In] string strXmlFile);
    }
}
