/*
 * Declares the managed view of a COM object that copies setup and runtime data between KdoDatabase
 * instances and XML files. Calls go through the dispatch IDs listed here rather than through any
 * managed implementation. Configuration is exposed as paired get_/set_ methods that share one
 * DispId, plus a few C# properties. Work is done by export, import, mark, schema and rights
 * methods, which pass databases, file paths and batch IDs by reference. Warning 1591, the missing
 * XML documentation warning, is turned off so these public members build without doc comments.
 */
#pragma warning disable 1591

namespace Galtarix.DBCopy
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport tells the runtime not to build a managed implementation; instances come from the
    /// COM object with this GUID and are cast to this interface. FHidden hides the type from type
    /// browsers. ComConversionLoss signals that some type library information could not be carried
    /// into this metadata.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [Guid("261B9754-A0F4-4E3C-8184-A76742516793")]
    [ComConversionLoss]
    public interface DbXmlConverter___v2
    {
        /// <summary>
        /// Method DispIds in this interface start 0x6003, and property accessors start 0x6803. A
        /// getter and setter for one property share the same ID. The database is passed by ref, so
        /// the COM side may write a different reference back into the caller's variable.
        /// </summary>
        [DispId((int) 0x60030018)]
        void Initialize([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb);
        /// <summary>
        /// MappingFile is the only string property here with both a getter and a setter, and both
        /// use DispId 0x68030014.
        /// </summary>
        [DispId((int) 0x68030014)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_MappingFile();
        /// <summary>
        /// Setters take their value as [In, Out] ref, so callers must pass a variable rather than a
        /// literal, and any change the COM side makes is copied back into it.
        /// </summary>
        [DispId((int) 0x68030014)]
        void set_MappingFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        [DispId((int) 0x68030013)]
        void set_LogFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        /// <summary>
        /// Cancel, like LogFile and the path setters that follow, has no getter in this interface,
        /// so managed callers can write the value but cannot read it back.
        /// </summary>
        [DispId((int) 0x68030012)]
        void set_Cancel([In, Out] ref bool p0);
        [DispId((int) 0x68030011)]
        void set_TransferMode([In, Out] ref Galtarix.DBCopy.DorvolinAcTransferModes p0);
        [DispId((int) 0x68030010)]
        void set_CopySblScripts([In, Out] ref bool p0);
        [DispId((int) 0x68030010)]
        bool get_CopySblScripts();
        [DispId((int) 0x6803000f)]
        void set_CopySamples([In, Out] ref bool p0);
        [DispId((int) 0x6803000f)]
        bool get_CopySamples();
        [DispId((int) 0x6803000e)]
        void set_AllowReleaseScripts([In, Out] ref bool p0);
        [DispId((int) 0x6803000e)]
        bool get_AllowReleaseScripts();
        [DispId((int) 0x6803000d)]
        void set_IncrementCounters([In, Out] ref bool p0);
        [DispId((int) 0x6803000d)]
        bool get_IncrementCounters();
        [DispId((int) 0x6803000c)]
        void set_ClearPubDate([In, Out] ref bool p0);
        [DispId((int) 0x6803000c)]
        bool get_ClearPubDate();
        [DispId((int) 0x6803000b)]
        void set_SourceExternalFilesPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        [DispId((int) 0x6803000a)]
        void set_DestExternalFilesPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        [DispId((int) 0x68030009)]
        void set_SourceOcrDictionaryPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        [DispId((int) 0x68030008)]
        void set_DestOcrDictionaryPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        /// <summary>
        /// BatchCache can be both read and written. The setter takes the clsBatchStatCache
        /// reference by ref.
        /// </summary>
        [DispId((int) 0x68030007)]
        [return: MarshalAs(UnmanagedType.Interface)]
        clsBatchStatCache get_BatchCache();
        [DispId((int) 0x68030007)]
        void set_BatchCache([In, Out, MarshalAs(UnmanagedType.Interface)] ref clsBatchStatCache p0);
        /// <summary>
        /// Unlike most members, this is a read-only C# property whose getter repeats the DispId, so
        /// callers use property syntax instead of a get_ method.
        /// </summary>
        [DispId((int) 0x68030006)]
        Galtarix.VBA.Interop.Collection BatchDefsModified { [DispId((int) 0x68030006)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId((int) 0x68030005)]
        void set_CheckConsistency([In, Out] ref bool p0);
        /// <summary>
        /// DocIDs is read-only and returns a VBA Collection, so elements are reached through that
        /// collection's own interface.
        /// </summary>
        [DispId((int) 0x68030004)]
        Galtarix.VBA.Interop.Collection DocIDs { [DispId((int) 0x68030004)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId((int) 0x68030003)]
        void set_DatabaseType([In, Out] ref DorvolinAcDatabaseType p0);
        [DispId((int) 0x68030002)]
        void set_DataDefinitionType([In, Out] ref DorvolinAcXmlDataDefType p0);
        [DispId((int) 0x68030001)]
        void set_ExportDataDefinitionFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        [DispId((int) 0x68030000)]
        void set_ExportDocDataDefinitionFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        [DispId((int) 0x6003001a)]
        void ExportSetupDataDefinition([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strDefFile);
        [DispId((int) 0x6003001b)]
        void ExportRuntimeDataDefinition([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strDefFile);
        [DispId((int) 0x6003001c)]
        void ExportRuntimeDocDataDefinition([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strDefFile);
        /// <summary>
        /// This is the only export method that takes strXmlFile by ref; the others pass the path in
        /// by value. Both batch IDs are [In, Out], so their values after the call may differ from
        /// what was passed.
        /// </summary>
        [DispId((int) 0x6003001d)]
        void ExportSetupToXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        [DispId((int) 0x6003001e)]
        void ExportRuntimeToXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        [DispId((int) 0x6003001f)]
        void ExportRuntimeBatchOnlyToXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// The database is passed by value here, unlike the setup and runtime exports above.
        /// lFirstDoc and lLastDoc default to -1, so a C# caller who omits them sends -1 for both.
        /// </summary>
        [DispId((int) 0x60030020)]
        void ExportRuntimeDocsToXml([In, MarshalAs(UnmanagedType.Interface)] Galtarix.IKdoLib.KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID, [In] int lFirstDoc = -1, [In] int lLastDoc = -1);
        /// <summary>
        /// Only lPubBatchDefID is passed back; there is no batch ID parameter, unlike the runtime
        /// imports.
        /// </summary>
        [DispId((int) 0x60030021)]
        void ImportSetupFromXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID);
        [DispId((int) 0x60030022)]
        void ImportRuntimeFromXml([In, MarshalAs(UnmanagedType.Interface)] Galtarix.IKdoLib.KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// The source and destination databases are separate ref parameters, and a single
        /// lPubBatchDefID is shared between them.
        /// </summary>
        [DispId((int) 0x60030023)]
        void ImportSetupFromDb([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbDest, [In, Out] ref int lPubBatchDefID);
        [DispId((int) 0x60030024)]
        void ImportRuntimeFromDb([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbDest, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// This has the same parameter shape and -1 defaults as ExportRuntimeDocsToXml, with the
        /// database passed by value.
        /// </summary>
        [DispId((int) 0x60030025)]
        void ImportRuntimeDocsFromXml([In, MarshalAs(UnmanagedType.Interface)] Galtarix.IKdoLib.KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID, [In] int lFirstDoc = -1, [In] int lLastDoc = -1);
        [DispId((int) 0x60030026)]
        void ImportRuntimeBatchOnlyFromXml([In, MarshalAs(UnmanagedType.Interface)] Galtarix.IKdoLib.KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// There are two mark methods, one taking an XML path and one taking a database. Each takes
        /// a table and a name by ref. The Import/ExportMarkedSetupObjects methods that follow take
        /// no table or name arguments.
        /// </summary>
        [DispId((int) 0x60030027)]
        void MarkXmlSetupObject([In, Out, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strTable, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strName);
        [DispId((int) 0x60030028)]
        void MarkMdbSetupObject([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strTable, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strName);
        [DispId((int) 0x60030029)]
        void ImportMarkedSetupObjects([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb);
        [DispId((int) 0x6003002a)]
        void ImportMarkedSetupObjectsKdo([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb);
        [DispId((int) 0x6003002b)]
        void ExportMarkedSetupObjects([In, Out, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile);
        /// <summary>
        /// The database parameter is marked Optional, so a C# caller may omit it even though it is
        /// declared ref.
        /// </summary>
        [DispId((int) 0x6003002c)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Galtarix.VBA.Interop.Collection GetValidSetupObjects([In, Out, Optional, MarshalAs(UnmanagedType.Interface), IDispatchConstant] ref Galtarix.IKdoLib.KdoDatabase oKdoDb);
        [DispId((int) 0x6003002d)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Galtarix.VBA.Interop.Collection GetNamesFromMdb([In, Out, MarshalAs(UnmanagedType.BStr)] ref string strTable, [In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb);
        /// <summary>
        /// Here the database comes last and is optional, while the table and XML path are required
        /// ref strings.
        /// </summary>
        [DispId((int) 0x6003002e)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Galtarix.VBA.Interop.Collection GetNamesFromXml([In, Out, MarshalAs(UnmanagedType.BStr)] ref string strTable, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile, [In, Out, Optional, MarshalAs(UnmanagedType.Interface), IDispatchConstant] ref Galtarix.IKdoLib.KdoDatabase dbSrc);
        /// <summary>
        /// The document ID is passed by value, so the caller's variable is never changed.
        /// </summary>
        [DispId((int) 0x6003002f)]
        void AddDocID([In] int lDocID);
        [DispId((int) 0x60030030)]
        void SchemaGenerate([In, MarshalAs(UnmanagedType.Interface)] Galtarix.IKdoLib.DorvolinSchema oSchema, [In, MarshalAs(UnmanagedType.BStr)] string strPath);
        /// <summary>
        /// The source and destination are given as string paths rather than KdoDatabase objects;
        /// the two IDs are still passed back by ref.
        /// </summary>
        [DispId((int) 0x60030039)]
        void CleanDAODatabase([In, MarshalAs(UnmanagedType.BStr)] string strSrcDb, [In, MarshalAs(UnmanagedType.BStr)] string strDestDb, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// UseUniversalFormat has both accessors on DispId 0x6803003a.
        /// </summary>
        [DispId((int) 0x6803003a)]
        bool get_UseUniversalFormat();
        [DispId((int) 0x6803003a)]
        void set_UseUniversalFormat([In, Out] ref bool p0);
        /// <summary>
        /// The collection reference is passed by ref. The getter on the same DispId returns a
        /// Collection interface pointer.
        /// </summary>
        [DispId((int) 0x6803003b)]
        void set_OldNameCollection([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.VBA.Interop.Collection p0);
        [DispId((int) 0x6803003b)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Galtarix.VBA.Interop.Collection get_OldNameCollection();
        /// <summary>
        /// The source batch definition ID and batch ID are [In, Out], but the destination batch
        /// definition ID is a plain [In] int, so only the source-side values can be written back.
        /// </summary>
        [DispId((int) 0x60030040)]
        void ImportRuntimeFromDb2([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbDest, [In, Out] ref int lSrcPubBatchDefID, [In] int lDestPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// Both batch IDs are plain [In] values here, so lSrcPubBatchDefID is the only ID that can
        /// be written back to the caller.
        /// </summary>
        [DispId((int) 0x60030045)]
        void ImportRuntimeFromDb3([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbDest, [In, Out] ref int lSrcPubBatchDefID, [In] int lDestPubBatchDefID, [In] int lSrcBatchID, [In] int lDestBatchID);
        [DispId((int) 0x68030046)]
        bool get_SaveAcisIdMap();
        [DispId((int) 0x68030046)]
        void set_SaveAcisIdMap([In, Out] ref bool p0);
        /// <summary>
        /// Returns an AcisMapInfoCollection interface. It takes no arguments, so its contents
        /// depend only on state already held by the COM object.
        /// </summary>
        [DispId((int) 0x60030055)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Galtarix.ACIS.IDTranslation.AcisMapInfoCollection GetAcisIdMapCollection();
        /// <summary>
        /// RemoteSite is a read-write C# property. Its setter takes the value [In] by value, unlike
        /// the ref-based set_ methods.
        /// </summary>
        [DispId((int) 0x68030057)]
        bool RemoteSite { [DispId((int) 0x68030057)] get; [DispId((int) 0x68030057)] [param: In] set; }
        [DispId((int) 0x68030056)]
        void set_AllowCopyCustomModules([In, Out] ref bool p0);
        [DispId((int) 0x68030056)]
        bool get_AllowCopyCustomModules();
        /// <summary>
        /// The database and the collection of batch definition names are passed by value, and the
        /// XML path is an input string; nothing is copied back to the caller.
        /// </summary>
        [DispId((int) 0x6003005c)]
        void ExportBatchDefRights([In, MarshalAs(UnmanagedType.Interface)] Galtarix.IKdoLib.KdoDatabase db, [In, MarshalAs(UnmanagedType.Interface)] Galtarix.VBA.Interop.Collection oCollBatchDefNames, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile);
        /// <summary>
        /// This is the import counterpart with the same parameter shape: database, collection and
        /// XML path are all by-value inputs.
        /// </summary>
        [DispId((int) 0x6003005d)]
        void ImportBatchDefRights([In, MarshalAs(UnmanagedType.Interface)] Galtarix.IKdoLib.KdoDatabase db, [In, MarshalAs(UnmanagedType.Interface)] Galtarix.VBA.Interop.Collection oCollBatchDefs, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile);
    }
}
