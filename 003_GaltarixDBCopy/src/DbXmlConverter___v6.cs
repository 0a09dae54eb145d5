/*
 * Declares the COM interface that managed code uses to drive an unmanaged converter object which
 * moves setup and runtime data between KdoDatabase instances and XML files, and writes definition
 * and schema files. The managed side has no implementation: every member is routed by the runtime
 * to the COM object behind the interface, and a failed HRESULT comes back as an exception rather
 * than a return value. Members are either property accessors, with one dispatch ID shared by each
 * get/set pair, or operations that take database references, file paths as BSTRs and batch
 * identifiers by reference so the COM side can send values back. The interface is dual by default,
 * so member order fixes the vtable layout, and adding, removing or reordering members shifts every
 * later slot. No call order is enforced here; any state that links setters to later operations
 * lives inside the COM object.
 */
namespace Galtarix.DBCopy
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// The runtime passes this GUID to QueryInterface when a COM object is cast to this interface,
    /// so it must match the interface the COM class implements or the cast fails with
    /// InvalidCastException.
    /// </summary>
    [GuidAttribute("BA014393-0BCA-4DAA-B872-4A536E238BC3")]
    [ComImport()]
    [ComConversionLossAttribute()]
    [TypeLibTypeAttribute(((short)(16)))]
    public interface DbXmlConverter___v6
    {
        
        /// <summary>
        /// The database goes in by reference with In and Out, so the COM side may hand a different
        /// object back in oKdoDb; code that keeps the variable should not assume it still points to
        /// the object it passed.
        /// </summary>
        [DispIdAttribute(1610809368)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Initialize([In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb);
        
        /// <summary>
        /// Shares dispatch ID 1745027092 with set_MappingFile, which is what lets late-bound
        /// clients see the pair as one MappingFile property; keep the IDs equal if either is
        /// edited. The returned BSTR is turned into a managed string and released by the
        /// marshaller.
        /// </summary>
        [DispIdAttribute(1745027092)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAsAttribute(UnmanagedType.BStr)]
        string get_MappingFile();

        /// <summary>
        /// The value travels as a BSTR in both directions, so after the call the caller's variable
        /// holds whatever the COM side left in the parameter, not necessarily the string passed in.
        /// </summary>
        [DispIdAttribute(1745027092)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_MappingFile([In()] [Out()] [MarshalAsAttribute(UnmanagedType.BStr)] ref string p0);

        /// <summary>
        /// Only a setter is declared, so the log path cannot be read back through this interface.
        /// </summary>
        [DispIdAttribute(1745027091)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_LogFile([In()] [Out()] [MarshalAsAttribute(UnmanagedType.BStr)] ref string p0);

        /// <summary>
        /// A bool in a COM interface method is marshalled as VARIANT_BOOL by default, so true
        /// crosses as -1 and false as 0. Only a setter exists here, so a cancel request cannot be
        /// read back.
        /// </summary>
        [DispIdAttribute(1745027090)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_Cancel([In()] [Out()] ref bool p0);

        /// <summary>
        /// The enum crosses as its underlying integer value, so enum members must keep the numbers
        /// the COM object expects.
        /// </summary>
        [DispIdAttribute(1745027089)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_TransferMode([In()] [Out()] ref Galtarix.DBCopy.DorvolinAcTransferModes p0);
        
        /// <summary>
        /// Setter takes the value by reference while the getter at dispatch ID 1745027088 returns
        /// it by value; both address the same dispatch member.
        /// </summary>
        [DispIdAttribute(1745027088)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_CopySblScripts([In()] [Out()] ref bool p0);
        
        [DispIdAttribute(1745027088)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_CopySblScripts();
        
        /// <summary>
        /// Paired with get_CopySamples under one dispatch ID; the same VARIANT_BOOL marshalling
        /// applies to both directions.
        /// </summary>
        [DispIdAttribute(1745027087)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_CopySamples([In()] [Out()] ref bool p0);
        
        [DispIdAttribute(1745027087)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_CopySamples();
        
        /// <summary>
        /// Same get/set pattern as CopySamples, under its own shared dispatch ID.
        /// </summary>
        [DispIdAttribute(1745027086)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_AllowReleaseScripts([In()] [Out()] ref bool p0);
        
        [DispIdAttribute(1745027086)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_AllowReleaseScripts();
        
        /// <summary>
        /// Same get/set pattern, with its getter declared right after so the vtable slots stay
        /// adjacent.
        /// </summary>
        [DispIdAttribute(1745027085)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_IncrementCounters([In()] [Out()] ref bool p0);
        
        [DispIdAttribute(1745027085)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_IncrementCounters();
        
        /// <summary>
        /// Same get/set pattern; since the order of members is the vtable order, a new accessor
        /// belongs next to its partner only if the COM side declares it there.
        /// </summary>
        [DispIdAttribute(1745027084)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_ClearPubDate([In()] [Out()] ref bool p0);
        
        [DispIdAttribute(1745027084)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_ClearPubDate();
      
        /// <summary>
        /// This and the next three path setters are write-only here; each sends a BSTR by
        /// reference, so the caller's string may be changed on return.
        /// </summary>
        [DispIdAttribute(1745027083)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_SourceExternalFilesPath([In()] [Out()] [MarshalAsAttribute(UnmanagedType.BStr)] ref string p0);

        [DispIdAttribute(1745027082)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_DestExternalFilesPath([In()] [Out()] [MarshalAsAttribute(UnmanagedType.BStr)] ref string p0);

        [DispIdAttribute(1745027081)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_SourceOcrDictionaryPath([In()] [Out()] [MarshalAsAttribute(UnmanagedType.BStr)] ref string p0);

        [DispIdAttribute(1745027080)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_DestOcrDictionaryPath([In()] [Out()] [MarshalAsAttribute(UnmanagedType.BStr)] ref string p0);
        
        /// <summary>
        /// The returned interface is wrapped in a runtime callable wrapper that refers to the COM
        /// object itself, so the caller gets a reference, not a copy.
        /// </summary>
        [DispIdAttribute(1745027079)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAsAttribute(UnmanagedType.Interface)]
        clsBatchStatCache get_BatchCache();
        
        /// <summary>
        /// Takes the cache by reference, so the caller's variable may refer to a different object
        /// after the call.
        /// </summary>
        [DispIdAttribute(1745027079)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_BatchCache([In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref clsBatchStatCache p0);

        /// <summary>
        /// Declared as a read-only C# property instead of a get_ method, so callers use property
        /// syntax; the dispatch ID is repeated on the accessor because the accessor is what the
        /// runtime calls.
        /// </summary>
        [DispIdAttribute(1745027078)]
        Galtarix.VBA.Interop.Collection BatchDefsModified { [DispIdAttribute(1745027078)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAsAttribute(UnmanagedType.Interface)]
        get; }

        /// <summary>
        /// Set-only, like the path setters; there is no getter to confirm the value.
        /// </summary>
        [DispIdAttribute(1745027077)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_CheckConsistency([In()] [Out()] ref bool p0);
        
        /// <summary>
        /// Read-only collection property; the caller receives a wrapper around the COM collection,
        /// not a snapshot. AddDocID further down is the only member here that takes a single
        /// document ID.
        /// </summary>
        [DispIdAttribute(1745027076)]
        Galtarix.VBA.Interop.Collection DocIDs { [DispIdAttribute(1745027076)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAsAttribute(UnmanagedType.Interface)]
        get; }
        
        /// <summary>
        /// Enum passed by reference as its underlying integer, like TransferMode.
        /// </summary>
        [DispIdAttribute(1745027075)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_DatabaseType([In()] [Out()] ref Galtarix.DBCopy.DorvolinAcDatabaseType p0);
        
        /// <summary>
        /// Same enum-by-reference marshalling as DatabaseType.
        /// </summary>
        [DispIdAttribute(1745027074)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_DataDefinitionType([In()] [Out()] ref Galtarix.DBCopy.DorvolinAcXmlDataDefType p0);

        /// <summary>
        /// Write-only BSTR path setter, passed by reference.
        /// </summary>
        [DispIdAttribute(1745027073)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_ExportDataDefinitionFile([In()] [Out()] [MarshalAsAttribute(UnmanagedType.BStr)] ref string p0);

        /// <summary>
        /// Write-only BSTR path setter, like ExportDataDefinitionFile.
        /// </summary>
        [DispIdAttribute(1745027072)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_ExportDocDataDefinitionFile([In()] [Out()] [MarshalAsAttribute(UnmanagedType.BStr)] ref string p0);
        
        /// <summary>
        /// The definition file path is In only and by value, so no path comes back, while the
        /// database reference can still be replaced through its In and Out reference.
        /// </summary>
        [DispIdAttribute(1610809370)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExportSetupDataDefinition([In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [In()] [MarshalAsAttribute(UnmanagedType.BStr)] string strDefFile);
        
        /// <summary>
        /// Same parameter shape as ExportSetupDataDefinition.
        /// </summary>
        [DispIdAttribute(1610809371)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExportRuntimeDataDefinition([In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [In()] [MarshalAsAttribute(UnmanagedType.BStr)] string strDefFile);

        /// <summary>
        /// Same parameter shape as the two export-definition methods above it.
        /// </summary>
        [DispIdAttribute(1610809372)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExportRuntimeDocDataDefinition([In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [In()] [MarshalAsAttribute(UnmanagedType.BStr)] string strDefFile);
        
        /// <summary>
        /// Unlike ExportRuntimeToXml, the XML path here is a reference parameter, so the COM side
        /// may write a different path into the caller's variable. Both batch IDs are In and Out and
        /// may also change.
        /// </summary>
        [DispIdAttribute(1610809373)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExportSetupToXml([In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [In()] [Out()] [MarshalAsAttribute(UnmanagedType.BStr)] ref string strXmlFile, [In()] [Out()] ref int lPubBatchDefID, [In()] [Out()] ref int lBatchID);

        /// <summary>
        /// The XML path is passed by value, so only the database reference and the two batch IDs
        /// can be changed for the caller.
        /// </summary>
        [DispIdAttribute(1610809374)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExportRuntimeToXml([In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [In()] [MarshalAsAttribute(UnmanagedType.BStr)] string strXmlFile, [In()] [Out()] ref int lPubBatchDefID, [In()] [Out()] ref int lBatchID);

        /// <summary>
        /// Same parameter shape as ExportRuntimeToXml.
        /// </summary>
        [DispIdAttribute(1610809375)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExportRuntimeBatchOnlyToXml([In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [In()] [MarshalAsAttribute(UnmanagedType.BStr)] string strXmlFile, [In()] [Out()] ref int lPubBatchDefID, [In()] [Out()] ref int lBatchID);
        
        /// <summary>
        /// The database is passed by value here, so the caller's reference cannot be replaced. A C#
        /// caller that leaves out lFirstDoc and lLastDoc sends -1 for each; how -1 is treated is
        /// decided by the COM object.
        /// </summary>
        [DispIdAttribute(1610809376)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExportRuntimeDocsToXml([In()] [MarshalAsAttribute(UnmanagedType.Interface)] Galtarix.IKdoLib.KdoDatabase oKdoDb, [In()] [MarshalAsAttribute(UnmanagedType.BStr)] string strXmlFile, [In()] [Out()] ref int lPubBatchDefID, [In()] [Out()] ref int lBatchID, [In()] [Optional()] [DefaultParameterValue(-1)] int lFirstDoc, [In()] [Optional()] [DefaultParameterValue(-1)] int lLastDoc);
        
        /// <summary>
        /// Only the batch definition ID is returned; no batch ID parameter exists on this import.
        /// </summary>
        [DispIdAttribute(1610809377)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportSetupFromXml([In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [In()] [MarshalAsAttribute(UnmanagedType.BStr)] string strXmlFile, [In()] [Out()] ref int lPubBatchDefID);
        
        /// <summary>
        /// Database by value and path by value, so only the two batch IDs can change for the
        /// caller.
        /// </summary>
        [DispIdAttribute(1610809378)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportRuntimeFromXml([In()] [MarshalAsAttribute(UnmanagedType.Interface)] Galtarix.IKdoLib.KdoDatabase oKdoDb, [In()] [MarshalAsAttribute(UnmanagedType.BStr)] string strXmlFile, [In()] [Out()] ref int lPubBatchDefID, [In()] [Out()] ref int lBatchID);
        
        /// <summary>
        /// Source and destination are both In and Out references, so either caller variable may
        /// refer to a different object afterward.
        /// </summary>
        [DispIdAttribute(1610809379)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportSetupFromDb([In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbSrc, [In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbDest, [In()] [Out()] ref int lPubBatchDefID);

        /// <summary>
        /// Like ImportSetupFromDb, plus a batch ID that the COM side may update.
        /// </summary>
        [DispIdAttribute(1610809380)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportRuntimeFromDb([In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbSrc, [In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbDest, [In()] [Out()] ref int lPubBatchDefID, [In()] [Out()] ref int lBatchID);
        
        /// <summary>
        /// Same optional range parameters as ExportRuntimeDocsToXml, defaulting to -1 when omitted.
        /// </summary>
        [DispIdAttribute(1610809381)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportRuntimeDocsFromXml([In()] [MarshalAsAttribute(UnmanagedType.Interface)] Galtarix.IKdoLib.KdoDatabase oKdoDb, [In()] [MarshalAsAttribute(UnmanagedType.BStr)] string strXmlFile, [In()] [Out()] ref int lPubBatchDefID, [In()] [Out()] ref int lBatchID, [In()] [Optional()] [DefaultParameterValue(-1)] int lFirstDoc, [In()] [Optional()] [DefaultParameterValue(-1)] int lLastDoc);
        
        /// <summary>
        /// Same parameter shape as ImportRuntimeFromXml.
        /// </summary>
        [DispIdAttribute(1610809382)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportRuntimeBatchOnlyFromXml([In()] [MarshalAsAttribute(UnmanagedType.Interface)] Galtarix.IKdoLib.KdoDatabase oKdoDb, [In()] [MarshalAsAttribute(UnmanagedType.BStr)] string strXmlFile, [In()] [Out()] ref int lPubBatchDefID, [In()] [Out()] ref int lBatchID);
        
        /// <summary>
        /// All three strings are reference parameters; because the interface is ComImport, C# lets
        /// callers drop the ref and pass plain values, in which case a temporary is used and any
        /// value written back is discarded.
        /// </summary>
        [DispIdAttribute(1610809383)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void MarkXmlSetupObject([In()] [Out()] [MarshalAsAttribute(UnmanagedType.BStr)] ref string strXmlFile, [In()] [Out()] [MarshalAsAttribute(UnmanagedType.BStr)] ref string strTable, [In()] [Out()] [MarshalAsAttribute(UnmanagedType.BStr)] ref string strName);
        
        /// <summary>
        /// Same three-reference shape as MarkXmlSetupObject, with a database in place of the XML
        /// path.
        /// </summary>
        [DispIdAttribute(1610809384)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void MarkMdbSetupObject([In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb, [In()] [Out()] [MarshalAsAttribute(UnmanagedType.BStr)] ref string strTable, [In()] [Out()] [MarshalAsAttribute(UnmanagedType.BStr)] ref string strName);

        /// <summary>
        /// Takes only a database reference, so anything it works from beyond that argument is held
        /// by the COM object.
        /// </summary>
        [DispIdAttribute(1610809385)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportMarkedSetupObjects([In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb);
        
        /// <summary>
        /// Same signature as ImportMarkedSetupObjects; the two differ only in the COM method they
        /// dispatch to.
        /// </summary>
        [DispIdAttribute(1610809386)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportMarkedSetupObjectsKdo([In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb);
        
        /// <summary>
        /// The XML path is a reference parameter, so the COM side may write a different path back.
        /// </summary>
        [DispIdAttribute(1610809387)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExportMarkedSetupObjects([In()] [Out()] [MarshalAsAttribute(UnmanagedType.BStr)] ref string strXmlFile);
        
        /// <summary>
        /// The database argument is optional; IDispatchConstant makes an omitted argument go across
        /// as a null IDispatch, so the COM object receives no database rather than a default one.
        /// </summary>
        [DispIdAttribute(1610809388)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAsAttribute(UnmanagedType.Interface)]
        Galtarix.VBA.Interop.Collection GetValidSetupObjects([Optional()] [MarshalAsAttribute(UnmanagedType.Interface)] [IDispatchConstant()] [In()] [Out()] ref Galtarix.IKdoLib.KdoDatabase oKdoDb);
        
        /// <summary>
        /// Returns a wrapped COM collection; both inputs are references, so strTable and oKdoDb may
        /// be changed on return.
        /// </summary>
        [DispIdAttribute(1610809389)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAsAttribute(UnmanagedType.Interface)]
        Galtarix.VBA.Interop.Collection GetNamesFromMdb([In()] [Out()] [MarshalAsAttribute(UnmanagedType.BStr)] ref string strTable, [In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase oKdoDb);

        /// <summary>
        /// The trailing database argument is optional and, when left out, is sent as a null
        /// IDispatch in the same way as in GetValidSetupObjects.
        /// </summary>
        [DispIdAttribute(1610809390)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAsAttribute(UnmanagedType.Interface)]
        Galtarix.VBA.Interop.Collection GetNamesFromXml([In()] [Out()] [MarshalAsAttribute(UnmanagedType.BStr)] ref string strTable, [In()] [Out()] [MarshalAsAttribute(UnmanagedType.BStr)] ref string strXmlFile, [Optional()] [MarshalAsAttribute(UnmanagedType.Interface)] [IDispatchConstant()] [In()] [Out()] ref Galtarix.IKdoLib.KdoDatabase dbSrc);

        /// <summary>
        /// Takes the ID by value and returns nothing, so the call gives the caller no sign of
        /// whether the ID was already present.
        /// </summary>
        [DispIdAttribute(1610809391)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AddDocID([In()] int lDocID);
        
        /// <summary>
        /// Both arguments are In only, so nothing flows back to the caller apart from a failure
        /// raised as an exception.
        /// </summary>
        [DispIdAttribute(1610809392)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SchemaGenerate([In()] [MarshalAsAttribute(UnmanagedType.Interface)] Galtarix.IKdoLib.DorvolinSchema oSchema, [In()] [MarshalAsAttribute(UnmanagedType.BStr)] string strPath);
        
        /// <summary>
        /// Takes the two databases as path strings rather than KdoDatabase objects, unlike the
        /// other copy operations; only the two batch IDs can be changed on return.
        /// </summary>
        [DispIdAttribute(1610809401)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void CleanDAODatabase([In()] [MarshalAsAttribute(UnmanagedType.BStr)] string strSrcDb, [In()] [MarshalAsAttribute(UnmanagedType.BStr)] string strDestDb, [In()] [Out()] ref int lPubBatchDefID, [In()] [Out()] ref int lBatchID);
        
        /// <summary>
        /// Getter and setter share dispatch ID 1745027130.
        /// </summary>
        [DispIdAttribute(1745027130)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_UseUniversalFormat();
        
        [DispIdAttribute(1745027130)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_UseUniversalFormat([In()] [Out()] ref bool p0);
        
        /// <summary>
        /// The collection goes across by reference, so the caller's variable may refer to another
        /// collection after the call; the getter below shares this dispatch ID.
        /// </summary>
        [DispIdAttribute(1745027131)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_OldNameCollection([In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref Galtarix.VBA.Interop.Collection p0);
        
        [DispIdAttribute(1745027131)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAsAttribute(UnmanagedType.Interface)]
        Galtarix.VBA.Interop.Collection get_OldNameCollection();
        
        /// <summary>
        /// Differs from ImportRuntimeFromDb by splitting the batch definition ID: the source ID is
        /// In and Out, the destination ID goes in by value and cannot change for the caller.
        /// </summary>
        [DispIdAttribute(1610809408)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportRuntimeFromDb2([In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbSrc, [In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbDest, [In()] [Out()] ref int lSrcPubBatchDefID, [In()] int lDestPubBatchDefID, [In()] [Out()] ref int lBatchID);
        
        /// <summary>
        /// Both batch IDs are passed by value here, so unlike ImportRuntimeFromDb2 no batch ID is
        /// returned; only the source batch definition ID and the two database references can
        /// change.
        /// </summary>
        [DispIdAttribute(1610809413)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportRuntimeFromDb3([In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbSrc, [In()] [Out()] [MarshalAsAttribute(UnmanagedType.Interface)] ref Galtarix.IKdoLib.KdoDatabase dbDest, [In()] [Out()] ref int lSrcPubBatchDefID, [In()] int lDestPubBatchDefID, [In()] int lSrcBatchID, [In()] int lDestBatchID);
        
        /// <summary>
        /// Getter and setter share dispatch ID 1745027142.
        /// </summary>
        [DispIdAttribute(1745027142)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_SaveAcisIdMap();

        [DispIdAttribute(1745027142)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_SaveAcisIdMap([In()] [Out()] ref bool p0);

        /// <summary>
        /// Returns a wrapper around a COM collection object, not a copy of its contents.
        /// </summary>
        [DispIdAttribute(1610809429)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAsAttribute(UnmanagedType.Interface)]
        Galtarix.ACIS.IDTranslation.AcisMapInfoCollection GetAcisIdMapCollection();
        
        /// <summary>
        /// A real C# property, so callers can read and assign it with property syntax instead of
        /// calling get_ and set_ methods.
        /// </summary>
        [DispIdAttribute(1745027159)]
        bool RemoteSite { [DispIdAttribute(1745027159)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        get;
        
        // Unlike the set_ methods above, the value goes in by value with In only, which is what
        // lets plain assignment compile; the COM side cannot change the caller's value.
        [DispIdAttribute(1745027159)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [param: In()]
        set; }
        
        /// <summary>
        /// Setter by reference, getter by value, both under dispatch ID 1745027158.
        /// </summary>
        [DispIdAttribute(1745027158)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void set_AllowCopyCustomModules([In()] [Out()] ref bool p0);
        
        [DispIdAttribute(1745027158)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool get_AllowCopyCustomModules();

        /// <summary>
        /// Database and name collection are passed by value, so neither caller reference can be
        /// replaced; the XML path is In only.
        /// </summary>
        [DispIdAttribute(1610809436)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExportBatchDefRights([In()] [MarshalAsAttribute(UnmanagedType.Interface)] Galtarix.IKdoLib.KdoDatabase db, [In()] [MarshalAsAttribute(UnmanagedType.Interface)] Galtarix.VBA.Interop.Collection oCollBatchDefNames, [In()] [MarshalAsAttribute(UnmanagedType.BStr)] string strXmlFile);
        
        /// <summary>
        /// Same parameter shape as ExportBatchDefRights, with the collection being the batch
        /// definitions to apply.
        /// </summary>
        [DispIdAttribute(1610809437)]
        [MethodImplAttribute(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ImportBatchDefRights([In()] [MarshalAsAttribute(UnmanagedType.Interface)] Galtarix.IKdoLib.KdoDatabase db, [In()] [MarshalAsAttribute(UnmanagedType.Interface)] Galtarix.VBA.Interop.Collection oCollBatchDefs, [In()] [MarshalAsAttribute(UnmanagedType.BStr)] string strXmlFile);
    }
}
