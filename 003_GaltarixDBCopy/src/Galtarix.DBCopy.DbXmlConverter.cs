/*
 * Declares the managed COM interface through which callers drive a converter that moves data
 * between KdoDatabase objects and XML files, or from one KdoDatabase to another. None of the
 * members has a managed body. The runtime forwards every call to the COM object, so all behavior
 * lives in that component and not in this declaration. The members fall into two groups. Option
 * properties hold settings on the instance, exposed as get_/set_ pairs or as write-only setters.
 * Operation methods take a database, a file path, or a source and destination database, and most
 * of them hand batch definition and batch IDs back through ref ints. A further group of methods
 * marks setup objects by table and name, imports or exports them, and lists the names available in
 * a database or XML file.
 */
namespace Galtarix.DBCopy
{
    using Galtarix.ACIS.IDTranslation;
    using Galtarix.IKdoLib;
    using Galtarix.VBA.Interop;
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport gives the interface no managed implementation. Because of CoClass, writing new
    /// DbXmlConverter() creates a DbXmlConverterClass and returns it typed as this interface.
    /// FDispatchable makes the members reachable through IDispatch, where late-bound callers
    /// resolve them by DispId. The DispId values must therefore stay exactly as the component
    /// defines them. Inheriting both _DbXmlConverter and __DbXmlConverter_Event lets one reference
    /// reach the methods and the event members.
    /// </summary>
    [ComImport, Guid("2653D6C5-6389-4BD6-BC48-35067EAA4DD5"), TypeLibType(TypeLibTypeFlags.FDispatchable), ComConversionLoss]
    [CoClass(typeof(DbXmlConverterClass))]
    public interface DbXmlConverter : _DbXmlConverter, __DbXmlConverter_Event
    {
                /// <summary>
                /// The database is passed [In, Out] by ref, so the component may write a different
                /// reference back into the caller's variable. The same holds for every ref
                /// interface and string parameter below.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030018)]
        void Initialize([MarshalAs(UnmanagedType.Interface), In, Out] ref KdoDatabase oKdoDb);
                /// <summary>
                /// A get_/set_ method pair with SpecialName and the same DispId forms one COM
                /// property. C# calls them as ordinary methods here, because each setter takes its
                /// value by ref and therefore needs a variable, not a literal.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030014), SpecialName]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_MappingFile();
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030014), SpecialName]
        void set_MappingFile([MarshalAs(UnmanagedType.BStr), In, Out] ref string p0);
                /// <summary>
                /// Only a setter is declared for the log file, so through this interface the value
                /// can be written but not read back.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030013), SpecialName]
        void set_LogFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
                /// <summary>
                /// Cancel is write-only here, and its bool is passed by ref like the other setters.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030012), SpecialName]
        void set_Cancel([In, Out] ref bool p0);
                /// <summary>
                /// The transfer mode is a DorvolinAcTransferModes value. Its members are defined
                /// with that enum, and this setter has no matching getter.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030011), SpecialName]
        void set_TransferMode([In, Out] ref DorvolinAcTransferModes p0);
                /// <summary>
                /// The setter and getter for CopySblScripts share DispId 0x68030010, which makes
                /// them one read/write property.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030010), SpecialName]
        void set_CopySblScripts([In, Out] ref bool p0);
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030010), SpecialName]
        bool get_CopySblScripts();
                /// <summary>
                /// CopySamples is one read/write property: its setter and getter share a DispId.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803000f), SpecialName]
        void set_CopySamples([In, Out] ref bool p0);
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803000f), SpecialName]
        bool get_CopySamples();
                /// <summary>
                /// AllowReleaseScripts is read/write. The setter passes its bool by ref, as every
                /// set_ method in this interface does.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803000e), SpecialName]
        void set_AllowReleaseScripts([In, Out] ref bool p0);
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803000e), SpecialName]
        bool get_AllowReleaseScripts();
                /// <summary>
                /// IncrementCounters is one read/write bool property, its two accessors joined by a
                /// shared DispId.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803000d), SpecialName]
        void set_IncrementCounters([In, Out] ref bool p0);
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803000d), SpecialName]
        bool get_IncrementCounters();
                /// <summary>
                /// ClearPubDate follows the same read/write pair pattern.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803000c), SpecialName]
        void set_ClearPubDate([In, Out] ref bool p0);
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803000c), SpecialName]
        bool get_ClearPubDate();
                /// <summary>
                /// The source and destination path setters in this block are all write-only and
                /// marshal their strings as BSTR.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803000b), SpecialName]
        void set_SourceExternalFilesPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803000a), SpecialName]
        void set_DestExternalFilesPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030009), SpecialName]
        void set_SourceOcrDictionaryPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030008), SpecialName]
        void set_DestOcrDictionaryPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030007), SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        clsBatchStatCache get_BatchCache();
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030007), SpecialName]
        void set_BatchCache([MarshalAs(UnmanagedType.Interface), In, Out] ref clsBatchStatCache p0);
                /// <summary>
                /// Unlike the get_/set_ pairs, this is a C# property with only a getter. The DispId
                /// sits on both the property and its accessor, so callers read it with property
                /// syntax.
                /// </summary>
                [DispId(0x68030006)]
        Collection BatchDefsModified { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030006)] [return: MarshalAs(UnmanagedType.Interface)] get; }
                /// <summary>
                /// CheckConsistency can be set but not read through this interface.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030005), SpecialName]
        void set_CheckConsistency([In, Out] ref bool p0);
                /// <summary>
                /// DocIDs is read-only. Values enter the component through calls such as AddDocID
                /// rather than through a setter.
                /// </summary>
                [DispId(0x68030004)]
        Collection DocIDs { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030004)] [return: MarshalAs(UnmanagedType.Interface)] get; }
                /// <summary>
                /// The database type and data definition type are enum-valued, write-only settings.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030003), SpecialName]
        void set_DatabaseType([In, Out] ref DorvolinAcDatabaseType p0);
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030002), SpecialName]
        void set_DataDefinitionType([In, Out] ref DorvolinAcXmlDataDefType p0);
                /// <summary>
                /// These two setters take output file paths and have no getters.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030001), SpecialName]
        void set_ExportDataDefinitionFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030000), SpecialName]
        void set_ExportDocDataDefinitionFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
                /// <summary>
                /// The definition file path is [In] and passed by value, so it is never written
                /// back. The database, by contrast, is passed by ref.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001a)]
        void ExportSetupDataDefinition([MarshalAs(UnmanagedType.Interface), In, Out] ref KdoDatabase oKdoDb, [MarshalAs(UnmanagedType.BStr), In] string strDefFile);
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001b)]
        void ExportRuntimeDataDefinition([MarshalAs(UnmanagedType.Interface), In, Out] ref KdoDatabase oKdoDb, [MarshalAs(UnmanagedType.BStr), In] string strDefFile);
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001c)]
        void ExportRuntimeDocDataDefinition([MarshalAs(UnmanagedType.Interface), In, Out] ref KdoDatabase oKdoDb, [MarshalAs(UnmanagedType.BStr), In] string strDefFile);
                /// <summary>
                /// Here the XML path is by ref, unlike the other export methods, so the caller's
                /// string variable may change. The batch definition and batch IDs are both in/out.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001d)]
        void ExportSetupToXml([MarshalAs(UnmanagedType.Interface), In, Out] ref KdoDatabase oKdoDb, [MarshalAs(UnmanagedType.BStr), In, Out] ref string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001e)]
        void ExportRuntimeToXml([MarshalAs(UnmanagedType.Interface), In, Out] ref KdoDatabase oKdoDb, [MarshalAs(UnmanagedType.BStr), In] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001f)]
        void ExportRuntimeBatchOnlyToXml([MarshalAs(UnmanagedType.Interface), In, Out] ref KdoDatabase oKdoDb, [MarshalAs(UnmanagedType.BStr), In] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
                /// <summary>
                /// The database is passed by value [In], so the caller's reference cannot be
                /// replaced. If lFirstDoc and lLastDoc are omitted, -1 is passed for each, and the
                /// component decides what -1 selects.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030020)]
        void ExportRuntimeDocsToXml([MarshalAs(UnmanagedType.Interface), In] KdoDatabase oKdoDb, [MarshalAs(UnmanagedType.BStr), In] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID, [In, Optional, DefaultParameterValue(-1)] int lFirstDoc, [In, Optional, DefaultParameterValue(-1)] int lLastDoc);
                /// <summary>
                /// Only the batch definition ID is in/out here; no batch ID is passed.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030021)]
        void ImportSetupFromXml([MarshalAs(UnmanagedType.Interface), In, Out] ref KdoDatabase oKdoDb, [MarshalAs(UnmanagedType.BStr), In] string strXmlFile, [In, Out] ref int lPubBatchDefID);
                /// <summary>
                /// ImportRuntimeFromXml takes the database by value but returns both IDs through
                /// ref.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030022)]
        void ImportRuntimeFromXml([MarshalAs(UnmanagedType.Interface), In] KdoDatabase oKdoDb, [MarshalAs(UnmanagedType.BStr), In] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
                /// <summary>
                /// The source and destination databases are both ref. Only lPubBatchDefID is
                /// exchanged with the component.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030023)]
        void ImportSetupFromDb([MarshalAs(UnmanagedType.Interface), In, Out] ref KdoDatabase dbSrc, [MarshalAs(UnmanagedType.Interface), In, Out] ref KdoDatabase dbDest, [In, Out] ref int lPubBatchDefID);
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030024)]
        void ImportRuntimeFromDb([MarshalAs(UnmanagedType.Interface), In, Out] ref KdoDatabase dbSrc, [MarshalAs(UnmanagedType.Interface), In, Out] ref KdoDatabase dbDest, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
                /// <summary>
                /// This method mirrors ExportRuntimeDocsToXml, including the -1 default for both
                /// document bounds when they are omitted.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030025)]
        void ImportRuntimeDocsFromXml([MarshalAs(UnmanagedType.Interface), In] KdoDatabase oKdoDb, [MarshalAs(UnmanagedType.BStr), In] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID, [In, Optional, DefaultParameterValue(-1)] int lFirstDoc, [In, Optional, DefaultParameterValue(-1)] int lLastDoc);
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030026)]
        void ImportRuntimeBatchOnlyFromXml([MarshalAs(UnmanagedType.Interface), In] KdoDatabase oKdoDb, [MarshalAs(UnmanagedType.BStr), In] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
                /// <summary>
                /// The XML path, table and name are all in/out BSTR refs, so the caller must pass
                /// three string variables.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030027)]
        void MarkXmlSetupObject([MarshalAs(UnmanagedType.BStr), In, Out] ref string strXmlFile, [MarshalAs(UnmanagedType.BStr), In, Out] ref string strTable, [MarshalAs(UnmanagedType.BStr), In, Out] ref string strName);
                /// <summary>
                /// This is the database counterpart of MarkXmlSetupObject: it takes a KdoDatabase
                /// in place of an XML path.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030028)]
        void MarkMdbSetupObject([MarshalAs(UnmanagedType.Interface), In, Out] ref KdoDatabase oKdoDb, [MarshalAs(UnmanagedType.BStr), In, Out] ref string strTable, [MarshalAs(UnmanagedType.BStr), In, Out] ref string strName);
                /// <summary>
                /// ImportMarkedSetupObjects and ImportMarkedSetupObjectsKdo take only a database,
                /// so whatever objects they act on must already be held by the instance.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030029)]
        void ImportMarkedSetupObjects([MarshalAs(UnmanagedType.Interface), In, Out] ref KdoDatabase oKdoDb);
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002a)]
        void ImportMarkedSetupObjectsKdo([MarshalAs(UnmanagedType.Interface), In, Out] ref KdoDatabase oKdoDb);
                /// <summary>
                /// The export of marked objects needs only a target path, which is passed by ref.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002b)]
        void ExportMarkedSetupObjects([MarshalAs(UnmanagedType.BStr), In, Out] ref string strXmlFile);
                /// <summary>
                /// The database parameter is Optional with IDispatchConstant, so a COM-aware caller
                /// may leave it out and the marshaler supplies a default dispatch value.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002c)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Collection GetValidSetupObjects([MarshalAs(UnmanagedType.Interface), Optional, IDispatchConstant, In, Out] ref KdoDatabase oKdoDb);
                /// <summary>
                /// Table name and database are both ref parameters, and the result comes back as a
                /// Collection.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002d)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Collection GetNamesFromMdb([MarshalAs(UnmanagedType.BStr), In, Out] ref string strTable, [MarshalAs(UnmanagedType.Interface), In, Out] ref KdoDatabase oKdoDb);
                /// <summary>
                /// The source database is optional, as in GetValidSetupObjects. The table and XML
                /// path are still required refs.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002e)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Collection GetNamesFromXml([MarshalAs(UnmanagedType.BStr), In, Out] ref string strTable, [MarshalAs(UnmanagedType.BStr), In, Out] ref string strXmlFile, [MarshalAs(UnmanagedType.Interface), Optional, IDispatchConstant, In, Out] ref KdoDatabase dbSrc);
                /// <summary>
                /// The document ID is passed by value, so it is the only plain input in this group.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002f)]
        void AddDocID([In] int lDocID);
                /// <summary>
                /// Both the schema object and the output path are input-only.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030030)]
        void SchemaGenerate([MarshalAs(UnmanagedType.Interface), In] DorvolinSchema oSchema, [MarshalAs(UnmanagedType.BStr), In] string strPath);
                /// <summary>
                /// Unlike the other copy methods, CleanDAODatabase identifies its databases by
                /// string path rather than by KdoDatabase objects. It still returns IDs through
                /// ref.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030039)]
        void CleanDAODatabase([MarshalAs(UnmanagedType.BStr), In] string strSrcDb, [MarshalAs(UnmanagedType.BStr), In] string strDestDb, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
                /// <summary>
                /// UseUniversalFormat is a read/write bool, its two accessors sharing DispId
                /// 0x6803003a.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803003a), SpecialName]
        bool get_UseUniversalFormat();
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803003a), SpecialName]
        void set_UseUniversalFormat([In, Out] ref bool p0);
                /// <summary>
                /// OldNameCollection is a Collection property with a by-ref setter and a getter
                /// under one DispId.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803003b), SpecialName]
        void set_OldNameCollection([In, Out, MarshalAs(UnmanagedType.Interface)] ref Collection p0);
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803003b), SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        Collection get_OldNameCollection();
                /// <summary>
                /// Only the source batch definition ID and the batch ID are in/out. The destination
                /// batch definition ID is input-only, so the caller chooses it and gets no value
                /// back.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030040)]
        void ImportRuntimeFromDb2([MarshalAs(UnmanagedType.Interface), In, Out] ref KdoDatabase dbSrc, [MarshalAs(UnmanagedType.Interface), In, Out] ref KdoDatabase dbDest, [In, Out] ref int lSrcPubBatchDefID, [In] int lDestPubBatchDefID, [In, Out] ref int lBatchID);
                /// <summary>
                /// Both batch IDs are input-only here. Of the four IDs, only the source batch
                /// definition ID can be written back.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030045)]
        void ImportRuntimeFromDb3([MarshalAs(UnmanagedType.Interface), In, Out] ref KdoDatabase dbSrc, [MarshalAs(UnmanagedType.Interface), In, Out] ref KdoDatabase dbDest, [In, Out] ref int lSrcPubBatchDefID, [In] int lDestPubBatchDefID, [In] int lSrcBatchID, [In] int lDestBatchID);
                /// <summary>
                /// SaveAcisIdMap is a read/write bool property.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030046), SpecialName]
        bool get_SaveAcisIdMap();
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030046), SpecialName]
        void set_SaveAcisIdMap([In, Out] ref bool p0);
                /// <summary>
                /// The map collection type comes from Galtarix.ACIS.IDTranslation, and the method
                /// takes no arguments.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030055)]
        [return: MarshalAs(UnmanagedType.Interface)]
        AcisMapInfoCollection GetAcisIdMapCollection();
                /// <summary>
                /// RemoteSite is declared as a real C# property whose setter value is [In] only. It
                /// can therefore be assigned with property syntax and a literal, unlike the set_
                /// methods that need a ref variable.
                /// </summary>
                [DispId(0x68030057)]
        bool RemoteSite { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030057)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030057)] [param: In] set; }
                /// <summary>
                /// AllowCopyCustomModules is read/write, with its setter declared before its getter
                /// under the same DispId.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030056), SpecialName]
        void set_AllowCopyCustomModules([In, Out] ref bool p0);
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030056), SpecialName]
        bool get_AllowCopyCustomModules();
                /// <summary>
                /// The database, the collection of batch definition names and the path are all
                /// passed by value, so nothing is written back to the caller.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003005c)]
        void ExportBatchDefRights([MarshalAs(UnmanagedType.Interface), In] KdoDatabase db, [MarshalAs(UnmanagedType.Interface), In] Collection oCollBatchDefNames, [MarshalAs(UnmanagedType.BStr), In] string strXmlFile);
                /// <summary>
                /// This is the import counterpart of ExportBatchDefRights, with the same by-value
                /// parameters.
                /// </summary>
                [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003005d)]
        void ImportBatchDefRights([MarshalAs(UnmanagedType.Interface), In] KdoDatabase db, [MarshalAs(UnmanagedType.Interface), In] Collection oCollBatchDefs, [MarshalAs(UnmanagedType.BStr), In] string strXmlFile);
    }
}
