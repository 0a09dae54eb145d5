/*
 * Declares, for COM interop, the interface of an object that exports and imports setup and runtime
 * data between KdoDatabase objects and XML files, or between a source and a destination database.
 * No member has a managed body: each call goes straight to the COM object behind the reference.
 * Options live on that object as COM properties, reached through get_/set_ methods or C#
 * properties. Each transfer method takes the database, file path and batch ids it works on as
 * arguments. Many of those arguments are passed by ref, so a call can write new values back into
 * the caller's variables.
 */
namespace Galtarix.DBCopy {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using Galtarix.ACIS.IDTranslation;
    using Galtarix.IKdoLib;

    /// <summary>
    /// The Guid is the interface id the runtime asks the COM object for when a reference is cast to
    /// this type. With ComImport and no InterfaceType attribute the interface is treated as dual,
    /// so calls bind both by vtable slot, in declaration order, and by DispId. Inserting, removing
    /// or reordering members shifts every later slot. FHidden only keeps the interface out of
    /// type-library browsers.
    /// </summary>
    [ComImport, Guid("D2A02695-FAC9-48C8-A212-DEF7ADF3F59B"), ComConversionLoss, TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface DbXmlConverter___v4 {
        /// <summary>
        /// The database is passed by ref, so the object may write a different reference back into
        /// the caller's variable after the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030018)]
        void Initialize([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb);
        
        /// <summary>
        /// The get_ and set_ methods of one COM property share a single DispId, as here and in each
        /// later pair. SpecialName marks them as property accessors. The value returns as a BSTR
        /// that the marshaler turns into a managed string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030014)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_MappingFile();
        /// <summary>
        /// Setters take their value by ref, so callers need a local variable even for a plain
        /// string, and any change the object makes is copied back after the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030014)]
        void set_MappingFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);

        /// <summary>
        /// LogFile, like the path setters further down, is declared set-only, so its value can't be
        /// read back through this interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030013)]
        void set_LogFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        
        /// <summary>
        /// Cancel is set-only too, so a caller can't read back whether the object has seen or
        /// cleared the flag.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030012)]
        void set_Cancel([In, Out] ref bool p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030011)]
        void set_TransferMode([In, Out] ref DorvolinAcTransferModes p0);

        /// <summary>
        /// From here the bool options come as set/get pairs sharing one DispId each. Without
        /// MarshalAs, a bool crosses the COM boundary as a VARIANT_BOOL.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030010)]
        void set_CopySblScripts([In, Out] ref bool p0);
        
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030010)]
        bool get_CopySblScripts();
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000F)]
        void set_CopySamples([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000F)]
        bool get_CopySamples();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000E)]
        void set_AllowReleaseScripts([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000E)]
        bool get_AllowReleaseScripts();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000D)]
        void set_IncrementCounters([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000D)]
        bool get_IncrementCounters();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000C)]
        void set_ClearPubDate([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000C)]
        bool get_ClearPubDate();

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000B)]
        void set_SourceExternalFilesPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803000A)]
        void set_DestExternalFilesPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030009)]
        void set_SourceOcrDictionaryPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030008)]
        void set_DestOcrDictionaryPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        
        /// <summary>
        /// BatchCache crosses as a COM interface pointer. Because the setter takes it by ref, the
        /// object may put its own instance into the caller's variable.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030007)]
        [return: MarshalAs(UnmanagedType.Interface)]
        clsBatchStatCache get_BatchCache();
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030007)]
        void set_BatchCache([In, Out, MarshalAs(UnmanagedType.Interface)] ref clsBatchStatCache p0);
        /// <summary>
        /// BatchDefsModified is a read-only C# property rather than a get_ method. Its getter
        /// carries the DispId that late-bound callers use.
        /// </summary>
        [DispId(0x68030006)]
        Galtarix.VBA.Interop.Collection BatchDefsModified {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030006)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }
        
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030005)]
        void set_CheckConsistency([In, Out] ref bool p0);
        
        /// <summary>
        /// DocIDs is read-only here and AddDocID takes one id at a time; whether those ids show up
        /// in this collection is decided inside the COM object.
        /// </summary>
        [DispId(0x68030004)]
        Galtarix.VBA.Interop.Collection DocIDs {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030004)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }
        
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030003)]
        void set_DatabaseType([In, Out] ref DorvolinAcDatabaseType p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030002)]
        void set_DataDefinitionType([In, Out] ref DorvolinAcXmlDataDefType p0);

        /// <summary>
        /// These two definition file paths are set-only options, while ExportSetupDataDefinition
        /// and its siblings below receive their path directly as strDefFile.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030001)]
        void set_ExportDataDefinitionFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030000)]
        void set_ExportDocDataDefinitionFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);

        /// <summary>
        /// These three exports pass strDefFile by value as an [In] BSTR, so a literal works and
        /// nothing comes back; only the database is by ref.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001A)]
        void ExportSetupDataDefinition([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strDefFile);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001B)]
        void ExportRuntimeDataDefinition([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strDefFile);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001C)]
        void ExportRuntimeDocDataDefinition([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strDefFile);
        /// <summary>
        /// This is the one export whose XML path is ref, so the caller's string may hold a
        /// different path afterwards. lPubBatchDefID and lBatchID flow both ways: set them before
        /// the call and reread them after.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001D)]
        void ExportSetupToXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// ExportRuntimeToXml and ExportRuntimeBatchOnlyToXml share one signature: path by value,
        /// both ids by ref.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001E)]
        void ExportRuntimeToXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001F)]
        void ExportRuntimeBatchOnlyToXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// The database is taken by value here, so the caller's reference can't be replaced.
        /// lFirstDoc and lLastDoc are optional and are passed as -1 when omitted.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        void ExportRuntimeDocsToXml([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID, [In] int lFirstDoc = -1, [In] int lLastDoc = -1);
        
        /// <summary>
        /// Only a published batch definition id is exchanged by ref; this import has no batch id
        /// parameter.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030021)]
        void ImportSetupFromXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030022)]
        void ImportRuntimeFromXml([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// lPubBatchDefID is a single id covering both sides, whereas ImportRuntimeFromDb2 and
        /// ImportRuntimeFromDb3 further down take separate source and destination ids.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        void ImportSetupFromDb([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbDest, [In, Out] ref int lPubBatchDefID);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030024)]
        void ImportRuntimeFromDb([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbDest, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030025)]
        void ImportRuntimeDocsFromXml([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID, [In] int lFirstDoc = -1, [In] int lLastDoc = -1);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030026)]
        void ImportRuntimeBatchOnlyFromXml([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        
        /// <summary>
        /// The two Mark methods take a table and a name. ImportMarkedSetupObjects,
        /// ImportMarkedSetupObjectsKdo and ExportMarkedSetupObjects take neither, so any set of
        /// marked objects they act on must be held inside the COM object between calls. Every
        /// string here is ref, so literals need local variables.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030027)]
        void MarkXmlSetupObject([In, Out, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strTable, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strName);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030028)]
        void MarkMdbSetupObject([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strTable, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strName);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030029)]
        void ImportMarkedSetupObjects([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002A)]
        void ImportMarkedSetupObjectsKdo([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb);
        /// <summary>
        /// The export of marked objects receives only the target XML path, by ref, and no database.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002B)]
        void ExportMarkedSetupObjects([In, Out, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile);
        /// <summary>
        /// oKdoDb is Optional with IDispatchConstant, so a caller may omit it and a null dispatch
        /// reference is passed in its place. GetNamesFromXml treats dbSrc the same way.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002C)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Galtarix.VBA.Interop.Collection GetValidSetupObjects([In, Out, Optional, MarshalAs(UnmanagedType.Interface), IDispatchConstant] ref KdoDatabase oKdoDb);
        /// <summary>
        /// The table name comes first and is ref, like the database; the result is a VBA Collection
        /// returned as an interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002D)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Galtarix.VBA.Interop.Collection GetNamesFromMdb([In, Out, MarshalAs(UnmanagedType.BStr)] ref string strTable, [In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002E)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Galtarix.VBA.Interop.Collection GetNamesFromXml([In, Out, MarshalAs(UnmanagedType.BStr)] ref string strTable, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile, [In, Out, Optional, MarshalAs(UnmanagedType.Interface), IDispatchConstant] ref KdoDatabase dbSrc);
        
        /// <summary>
        /// Only a by-value [In] int crosses here, so nothing is written back to the caller.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002F)]
        void AddDocID([In] int lDocID);
        
        /// <summary>
        /// Both the schema object and the target path are passed by value as inputs.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030030)]
        void SchemaGenerate([In, MarshalAs(UnmanagedType.Interface)] DorvolinSchema oSchema, [In, MarshalAs(UnmanagedType.BStr)] string strPath);
        
        /// <summary>
        /// Source and destination are given as path strings, not KdoDatabase objects. As in the
        /// runtime exports, both ids are by ref.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030039)]
        void CleanDAODatabase([In, MarshalAs(UnmanagedType.BStr)] string strSrcDb, [In, MarshalAs(UnmanagedType.BStr)] string strDestDb, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// This pair lists its getter first, unlike the earlier pairs; that order fixes which
        /// vtable slot is the get and which is the set.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803003A)]
        bool get_UseUniversalFormat();
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803003A)]
        void set_UseUniversalFormat([In, Out] ref bool p0);
        
        /// <summary>
        /// OldNameCollection is exchanged as a VBA Collection interface pointer, by ref on set.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803003B)]
        void set_OldNameCollection([In, Out, MarshalAs(UnmanagedType.Interface)] ref Galtarix.VBA.Interop.Collection p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6803003B)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Galtarix.VBA.Interop.Collection get_OldNameCollection();
        /// <summary>
        /// The batch definition id is split here. The source id is ref and may be updated, the
        /// destination id is by value and input only, and one batch id is shared by ref.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030040)]
        void ImportRuntimeFromDb2([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbDest, [In, Out] ref int lSrcPubBatchDefID, [In] int lDestPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// Source and destination batch ids are separate and by value. That leaves
        /// lSrcPubBatchDefID as the only value this call can hand back through its arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030045)]
        void ImportRuntimeFromDb3([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbDest, [In, Out] ref int lSrcPubBatchDefID, [In] int lDestPubBatchDefID, [In] int lSrcBatchID, [In] int lDestBatchID);
        
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030046)]
        bool get_SaveAcisIdMap();
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030046)]
        void set_SaveAcisIdMap([In, Out] ref bool p0);
        
        /// <summary>
        /// GetAcisIdMapCollection is an ordinary method, not a property getter, and returns an
        /// AcisMapInfoCollection interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030055)]
        [return: MarshalAs(UnmanagedType.Interface)]
        AcisMapInfoCollection GetAcisIdMapCollection();
        
        /// <summary>
        /// Unlike the get_/set_ pairs, RemoteSite is a C# property whose setter takes a plain [In]
        /// value, so a literal such as true can be assigned directly.
        /// </summary>
        [DispId(0x68030057)]
        bool RemoteSite {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030057)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030057)]
            [param: In]
            set;
        }
        /// <summary>
        /// AllowCopyCustomModules goes back to the ref-setter style, so set_ needs a bool variable.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030056)]
        void set_AllowCopyCustomModules([In, Out] ref bool p0);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68030056)]
        bool get_AllowCopyCustomModules();

        /// <summary>
        /// Both rights methods take the database, a VBA Collection and the XML path by value, so
        /// nothing is written back. The Collection type does not fix what its elements are.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003005C)]
        void ExportBatchDefRights([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase db, [In, MarshalAs(UnmanagedType.Interface)] Galtarix.VBA.Interop.Collection oCollBatchDefNames, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003005D)]
        void ImportBatchDefRights([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase db, [In, MarshalAs(UnmanagedType.Interface)] Galtarix.VBA.Interop.Collection oCollBatchDefs, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile);
    }
}
