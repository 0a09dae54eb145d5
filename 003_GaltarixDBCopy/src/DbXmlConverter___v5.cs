/*
 * Declares a COM interface through which managed code drives an unmanaged object that moves
 * database content between a KdoDatabase and XML files or a second KdoDatabase. Every member is
 * marked InternalCall with Runtime code type, so each call goes through the runtime's COM interop
 * layer rather than a managed body. Options are set through paired get_/set_ methods that share a
 * DispId. Work is then started through Export, Import, Mark and Get methods that take databases,
 * file paths and batch ids. Many arguments are passed by ref with In and Out, so the callee can
 * write new values back into the caller's variables.
 */
namespace Galtarix.DBCopy
{
    using Galtarix.IKdoLib;
    using Galtarix.VBA.Interop;
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport with this Guid binds the interface to an existing COM type by its interface id, so
    /// changing the Guid, or the order or signature of any member, breaks calls into the native
    /// object.
    /// </summary>
    [ComConversionLoss, Guid("1D4FBAC5-CC4A-4AB1-AE00-B996F9502543"), TypeLibType((short) 0x10), ComImport]
    public interface DbXmlConverter___v5
    {
        /// <summary>
        /// The database arrives by ref with In and Out, so after the call the caller's variable may
        /// hold a different interface pointer than the one passed.
        /// </summary>
        [DispId(0x60030018), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Initialize([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb);
        /// <summary>
        /// Strings marshal as BSTR in both directions. The getter and setter share DispId
        /// 0x68030014, so a late-bound caller sees them as one MappingFile property.
        /// </summary>
        [DispId(0x68030014), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_MappingFile();
        /// <summary>
        /// As with the other setters here, the value is passed by ref, so a C# caller must supply a
        /// variable, not a literal or an expression.
        /// </summary>
        [DispId(0x68030014), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_MappingFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        /// <summary>
        /// Only a setter is declared for LogFile, so managed code can assign the path but cannot
        /// read it back through this interface.
        /// </summary>
        [DispId(0x68030013), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_LogFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        /// <summary>
        /// Cancel is write-only here. A bool without MarshalAs in a COM interface marshals by
        /// default as VARIANT_BOOL.
        /// </summary>
        [DispId(0x68030012), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_Cancel([In, Out] ref bool p0);
        [DispId(0x68030011), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_TransferMode([In, Out] ref DorvolinAcTransferModes p0);
        /// <summary>
        /// Each boolean option from here down to ClearPubDate has a setter and a getter sharing one
        /// DispId, so the value written can be read back.
        /// </summary>
        [DispId(0x68030010), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_CopySblScripts([In, Out] ref bool p0);
        [DispId(0x68030010), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_CopySblScripts();
        [DispId(0x6803000f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_CopySamples([In, Out] ref bool p0);
        [DispId(0x6803000f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_CopySamples();
        [DispId(0x6803000e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_AllowReleaseScripts([In, Out] ref bool p0);
        [DispId(0x6803000e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_AllowReleaseScripts();
        [DispId(0x6803000d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_IncrementCounters([In, Out] ref bool p0);
        [DispId(0x6803000d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_IncrementCounters();
        [DispId(0x6803000c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_ClearPubDate([In, Out] ref bool p0);
        [DispId(0x6803000c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_ClearPubDate();
        [DispId(0x6803000b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_SourceExternalFilesPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        [DispId(0x6803000a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_DestExternalFilesPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        [DispId(0x68030009), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_SourceOcrDictionaryPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        [DispId(0x68030008), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_DestOcrDictionaryPath([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        /// <summary>
        /// The batch cache is exchanged as a COM interface pointer. The setter takes it by ref, so
        /// the callee may swap the caller's reference.
        /// </summary>
        [DispId(0x68030007), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        clsBatchStatCache get_BatchCache();
        [DispId(0x68030007), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_BatchCache([In, Out, MarshalAs(UnmanagedType.Interface)] ref clsBatchStatCache p0);
        /// <summary>
        /// BatchDefsModified is declared as a read-only C# property rather than a get_ method, so
        /// callers read it with property syntax. The Collection type's behaviour is defined outside
        /// this interface.
        /// </summary>
        [DispId(0x68030006)]
        Collection BatchDefsModified
        {
            [DispId(0x68030006), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }
        [DispId(0x68030005), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_CheckConsistency([In, Out] ref bool p0);
        /// <summary>
        /// DocIDs is likewise a read-only property. AddDocID below is the only member here that
        /// takes a single document id.
        /// </summary>
        [DispId(0x68030004)]
        Collection DocIDs
        {
            [DispId(0x68030004), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }
        /// <summary>
        /// The database type and data definition type setters take enum values by ref. The enum
        /// members are defined outside this interface.
        /// </summary>
        [DispId(0x68030003), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_DatabaseType([In, Out] ref DorvolinAcDatabaseType p0);
        [DispId(0x68030002), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_DataDefinitionType([In, Out] ref DorvolinAcXmlDataDefType p0);
        [DispId(0x68030001), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_ExportDataDefinitionFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        [DispId(0x68030000), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_ExportDocDataDefinitionFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
        /// <summary>
        /// Like the two export methods that follow, this takes the database by ref and the
        /// definition file path by value, so the path cannot be changed by the callee.
        /// </summary>
        [DispId(0x6003001a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExportSetupDataDefinition([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strDefFile);
        [DispId(0x6003001b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExportRuntimeDataDefinition([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strDefFile);
        [DispId(0x6003001c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExportRuntimeDocDataDefinition([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strDefFile);
        /// <summary>
        /// Unlike ExportRuntimeToXml, the XML file path is passed by ref here, so the callee may
        /// overwrite the caller's path string. The batch def id and batch id are in/out integers
        /// the callee may update.
        /// </summary>
        [DispId(0x6003001d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExportSetupToXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        [DispId(0x6003001e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExportRuntimeToXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        [DispId(0x6003001f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExportRuntimeBatchOnlyToXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// This call takes the database by value. lFirstDoc and lLastDoc default to -1, so a C#
        /// caller that omits them passes -1 for both.
        /// </summary>
        [DispId(0x60030020), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExportRuntimeDocsToXml([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID, [In] int lFirstDoc = -1, [In] int lLastDoc = -1);
        /// <summary>
        /// Only the batch def id is returned by ref here. Unlike the runtime import methods, there
        /// is no batch id argument.
        /// </summary>
        [DispId(0x60030021), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportSetupFromXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID);
        [DispId(0x60030022), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportRuntimeFromXml([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// Both databases are passed by ref. Callers should check their variables after the call,
        /// because either interface pointer may have been replaced.
        /// </summary>
        [DispId(0x60030023), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportSetupFromDb([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbDest, [In, Out] ref int lPubBatchDefID);
        [DispId(0x60030024), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportRuntimeFromDb([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbDest, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        [DispId(0x60030025), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportRuntimeDocsFromXml([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID, [In] int lFirstDoc = -1, [In] int lLastDoc = -1);
        [DispId(0x60030026), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportRuntimeBatchOnlyFromXml([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// The Mark methods take the table and name strings by ref and return nothing. Any effect
        /// they have is visible only through later calls on the same object, such as
        /// ImportMarkedSetupObjects or ExportMarkedSetupObjects.
        /// </summary>
        [DispId(0x60030027), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void MarkXmlSetupObject([In, Out, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strTable, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strName);
        [DispId(0x60030028), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void MarkMdbSetupObject([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strTable, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strName);
        /// <summary>
        /// Two variants with the same signature exist, under DispIds 0x60030029 and 0x6003002a.
        /// They differ only by name at this level.
        /// </summary>
        [DispId(0x60030029), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportMarkedSetupObjects([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb);
        [DispId(0x6003002a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportMarkedSetupObjectsKdo([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb);
        [DispId(0x6003002b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExportMarkedSetupObjects([In, Out, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile);
        /// <summary>
        /// The database argument is Optional and marked IDispatchConstant, so a caller may leave it
        /// out and the interop layer supplies the default instead.
        /// </summary>
        [DispId(0x6003002c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Collection GetValidSetupObjects([Optional, In, Out, IDispatchConstant, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb);
        /// <summary>
        /// Table name and database are both by ref. The resulting names come back as a Collection
        /// interface pointer.
        /// </summary>
        [DispId(0x6003002d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Collection GetNamesFromMdb([In, Out, MarshalAs(UnmanagedType.BStr)] ref string strTable, [In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb);
        /// <summary>
        /// The trailing source database is optional in the same way as in GetValidSetupObjects. The
        /// table name and file path are by ref and may be changed by the callee.
        /// </summary>
        [DispId(0x6003002e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Collection GetNamesFromXml([In, Out, MarshalAs(UnmanagedType.BStr)] ref string strTable, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile, [Optional, In, Out, IDispatchConstant, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbSrc);
        /// <summary>
        /// The document id is passed by value as a 32-bit integer, so nothing is written back to
        /// the caller.
        /// </summary>
        [DispId(0x6003002f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddDocID([In] int lDocID);
        [DispId(0x60030030), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SchemaGenerate([In, MarshalAs(UnmanagedType.Interface)] DorvolinSchema oSchema, [In, MarshalAs(UnmanagedType.BStr)] string strPath);
        /// <summary>
        /// This takes two paths by value as BSTRs rather than database objects. The batch def id
        /// and batch id are in/out.
        /// </summary>
        [DispId(0x60030039), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void CleanDAODatabase([In, MarshalAs(UnmanagedType.BStr)] string strSrcDb, [In, MarshalAs(UnmanagedType.BStr)] string strDestDb, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// The getter and setter share DispId 0x6803003a. The setter passes the flag by ref, like
        /// the other boolean setters.
        /// </summary>
        [DispId(0x6803003a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_UseUniversalFormat();
        [DispId(0x6803003a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_UseUniversalFormat([In, Out] ref bool p0);
        /// <summary>
        /// The old-name collection is exchanged by interface pointer in both directions, so the
        /// getter may return the same object that was set.
        /// </summary>
        [DispId(0x6803003b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_OldNameCollection([In, Out, MarshalAs(UnmanagedType.Interface)] ref Collection p0);
        [DispId(0x6803003b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Collection get_OldNameCollection();
        /// <summary>
        /// Unlike ImportRuntimeFromDb, the destination batch def id here is input-only, while the
        /// source batch def id and batch id stay in/out.
        /// </summary>
        [DispId(0x60030040), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportRuntimeFromDb2([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbDest, [In, Out] ref int lSrcPubBatchDefID, [In] int lDestPubBatchDefID, [In, Out] ref int lBatchID);
        /// <summary>
        /// Both batch ids are input-only here, so none of the ids except lSrcPubBatchDefID can be
        /// written back to the caller.
        /// </summary>
        [DispId(0x60030045), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportRuntimeFromDb3([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbDest, [In, Out] ref int lSrcPubBatchDefID, [In] int lDestPubBatchDefID, [In] int lSrcBatchID, [In] int lDestBatchID);
        /// <summary>
        /// SaveAcisIdMap is a readable and writable boolean, and GetAcisIdMapCollection returns a
        /// collection type from another namespace.
        /// </summary>
        [DispId(0x68030046), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_SaveAcisIdMap();
        [DispId(0x68030046), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_SaveAcisIdMap([In, Out] ref bool p0);
        [DispId(0x60030055), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Galtarix.ACIS.IDTranslation.AcisMapInfoCollection GetAcisIdMapCollection();
        /// <summary>
        /// RemoteSite is a full C# property, so assignment uses normal property syntax and does not
        /// need a ref variable.
        /// </summary>
        [DispId(0x68030057)]
        bool RemoteSite
        {
            [DispId(0x68030057), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            get;
            // The setter parameter is marked In and passed by value, so a literal such as true can
            // be assigned directly.
            [DispId(0x68030057), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            [param: In]
            set;
        }
        /// <summary>
        /// AllowCopyCustomModules follows the same shared-DispId get/set pattern as the other
        /// boolean options.
        /// </summary>
        [DispId(0x68030056), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_AllowCopyCustomModules([In, Out] ref bool p0);
        [DispId(0x68030056), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_AllowCopyCustomModules();
        /// <summary>
        /// The database and name collection are passed by value as interface pointers, and the file
        /// path as a BSTR. None of them can be replaced in the caller.
        /// </summary>
        [DispId(0x6003005c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExportBatchDefRights([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase db, [In, MarshalAs(UnmanagedType.Interface)] Collection oCollBatchDefNames, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile);
        /// <summary>
        /// This mirrors ExportBatchDefRights in argument types and direction, with all three inputs
        /// passed by value.
        /// </summary>
        [DispId(0x6003005d), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportBatchDefRights([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase db, [In, MarshalAs(UnmanagedType.Interface)] Collection oCollBatchDefs, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile);
    }
}
