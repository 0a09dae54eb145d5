/*
 * Declares the managed side of a COM dispatch interface whose members export, import and copy
 * setup and runtime data between KdoDatabase objects, XML files and database paths. No member has
 * a managed body, because the runtime forwards each call to the COM object behind the interface.
 * Callers set flag, string and object properties through get/put pairs and then call an Export or
 * Import method. Integer definition and batch IDs are mostly passed by reference, so values the
 * callee writes come back in the caller's variables. Several members receive no list of items to
 * act on, so their effect depends on state held inside the COM object between calls.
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
	/// ComConversionLoss records that some type library information could not be expressed in this
	/// declaration. ComImport with the Guid makes the runtime request this interface ID from the
	/// COM object when a cast is made. For a ComImport interface the declaration order fixes the
	/// vtable slot of each member, so reordering, inserting or removing members misroutes calls.
	/// </summary>
	[ComConversionLoss]
	[ComImport]
	[Guid("F13F9780-9836-4BC8-A940-B485BE73CE23")]
	[TypeLibType(0x10d0)]
	public interface _DbXmlConverter
	{
		/// <summary>
		/// InternalCall with MethodCodeType.Runtime means there is no managed implementation. The
		/// DispId is the identifier used for late-bound IDispatch calls. The database is passed by
		/// reference, so the callee can replace the caller's reference.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030018)]
		void Initialize([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb);
		/// <summary>
		/// Members marked SpecialName that share one DispId form a single property get/put pair,
		/// here a BSTR-marshalled string.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x68030014)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string get_MappingFile();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x68030014)]
		void set_MappingFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string p0);
		/// <summary>
		/// The put accessors take the value by reference with In and Out, so any value the callee
		/// writes back replaces the caller's variable. A bool in a COM interface marshals as
		/// VARIANT_BOOL by default.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x68030010)]
		void set_CopySblScripts([In, Out] ref bool p0);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x68030010)]
		bool get_CopySblScripts();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x6803000f)]
		void set_CopySamples([In, Out] ref bool p0);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x6803000f)]
		bool get_CopySamples();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x6803000e)]
		void set_AllowReleaseScripts([In, Out] ref bool p0);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x6803000e)]
		bool get_AllowReleaseScripts();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x6803000d)]
		void set_IncrementCounters([In, Out] ref bool p0);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x6803000d)]
		bool get_IncrementCounters();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x6803000c)]
		void set_ClearPubDate([In, Out] ref bool p0);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x6803000c)]
		bool get_ClearPubDate();
		/// <summary>
		/// The BatchCache property exchanges an interface pointer rather than data. The put side
		/// takes it by reference, so the caller's reference can be replaced.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x68030007)]
		[return: MarshalAs(UnmanagedType.Interface)]
		clsBatchStatCache get_BatchCache();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x68030007)]
		void set_BatchCache([In, Out, MarshalAs(UnmanagedType.Interface)] ref clsBatchStatCache p0);
		/// <summary>
		/// The three definition exports share one shape: a database by reference and an output path
		/// by value, so nothing comes back through the path.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001a)]
		void ExportSetupDataDefinition([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strDefFile);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001b)]
		void ExportRuntimeDataDefinition([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strDefFile);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001c)]
		void ExportRuntimeDocDataDefinition([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strDefFile);
		/// <summary>
		/// Unlike the runtime exports below, the setup export takes the XML path by reference, so
		/// the caller's string variable may hold a different value after the call. Both IDs are
		/// in/out.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001d)]
		void ExportSetupToXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001e)]
		void ExportRuntimeToXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001f)]
		void ExportRuntimeBatchOnlyToXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
		/// <summary>
		/// The database is passed by value here. When the two trailing arguments are omitted, the
		/// callee receives -1 for each, and what that selects is decided on the COM side.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030020)]
		void ExportRuntimeDocsToXml([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID, [In] int lFirstDoc = -1, [In] int lLastDoc = -1);
		/// <summary>
		/// Setup import carries only the batch definition ID, with no batch ID, in contrast to the
		/// runtime imports.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030021)]
		void ImportSetupFromXml([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030022)]
		void ImportRuntimeFromXml([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
		/// <summary>
		/// Both source and destination databases are passed by reference, and the definition ID is
		/// in/out.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030023)]
		void ImportSetupFromDb([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbDest, [In, Out] ref int lPubBatchDefID);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030024)]
		void ImportRuntimeFromDb([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbDest, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030025)]
		void ImportRuntimeDocsFromXml([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID, [In] int lFirstDoc = -1, [In] int lLastDoc = -1);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030026)]
		void ImportRuntimeBatchOnlyFromXml([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase oKdoDb, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
		/// <summary>
		/// Both Mark methods return nothing and take only a source, a table and a name. Whatever
		/// they record therefore stays in the COM object for later calls.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030027)]
		void MarkXmlSetupObject([In, Out, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strTable, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strName);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030028)]
		void MarkMdbSetupObject([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strTable, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strName);
		/// <summary>
		/// Both ImportMarked methods receive only the target database, so the objects they act on
		/// are not passed in and must come from state already held by the COM object.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030029)]
		void ImportMarkedSetupObjects([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002a)]
		void ImportMarkedSetupObjectsKdo([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb);
		/// <summary>
		/// ExportMarkedSetupObjects likewise receives only an output path, and the path is in/out.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002b)]
		void ExportMarkedSetupObjects([In, Out, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile);
		/// <summary>
		/// The Optional and IDispatchConstant pair means a null dispatch value is supplied when the
		/// caller omits the database. Results come back as a VBA Collection interface.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002c)]
		[return: MarshalAs(UnmanagedType.Interface)]
		Collection GetValidSetupObjects([In, Out, Optional, MarshalAs(UnmanagedType.Interface), IDispatchConstant] ref KdoDatabase oKdoDb);
		/// <summary>
		/// GetNamesFromMdb and GetNamesFromXml take the table name first and the source second.
		/// Every argument is by reference, including the XML path.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002d)]
		[return: MarshalAs(UnmanagedType.Interface)]
		Collection GetNamesFromMdb([In, Out, MarshalAs(UnmanagedType.BStr)] ref string strTable, [In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oKdoDb);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002e)]
		[return: MarshalAs(UnmanagedType.Interface)]
		Collection GetNamesFromXml([In, Out, MarshalAs(UnmanagedType.BStr)] ref string strTable, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string strXmlFile, [In, Out, Optional, MarshalAs(UnmanagedType.Interface), IDispatchConstant] ref KdoDatabase dbSrc);
		/// <summary>
		/// AddDocID returns nothing and receives a single ID, so its only effect is on the COM
		/// object's internal state.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003002f)]
		void AddDocID([In] int lDocID);
		/// <summary>
		/// The schema object and the output path are both passed by value, so nothing is returned
		/// to the caller.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030030)]
		void SchemaGenerate([In, MarshalAs(UnmanagedType.Interface)] DorvolinSchema oSchema, [In, MarshalAs(UnmanagedType.BStr)] string strPath);
		/// <summary>
		/// Unlike the Db imports, this member takes the source and destination as path strings
		/// rather than opened KdoDatabase objects. Both IDs are in/out.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030039)]
		void CleanDAODatabase([In, MarshalAs(UnmanagedType.BStr)] string strSrcDb, [In, MarshalAs(UnmanagedType.BStr)] string strDestDb, [In, Out] ref int lPubBatchDefID, [In, Out] ref int lBatchID);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x6803003a)]
		bool get_UseUniversalFormat();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x6803003a)]
		void set_UseUniversalFormat([In, Out] ref bool p0);
		/// <summary>
		/// OldNameCollection is a get/put pair that holds a Collection reference on the COM object.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x6803003b)]
		void set_OldNameCollection([In, Out, MarshalAs(UnmanagedType.Interface)] ref Collection p0);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x6803003b)]
		[return: MarshalAs(UnmanagedType.Interface)]
		Collection get_OldNameCollection();
		/// <summary>
		/// Only the source definition ID and the batch ID are in/out. The destination definition ID
		/// is input only, so the caller chooses it and no value for it comes back.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030040)]
		void ImportRuntimeFromDb2([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbDest, [In, Out] ref int lSrcPubBatchDefID, [In] int lDestPubBatchDefID, [In, Out] ref int lBatchID);
		/// <summary>
		/// Both batch IDs are input only here, so the only value that can flow back to the caller
		/// is the source definition ID.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030045)]
		void ImportRuntimeFromDb3([In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbSrc, [In, Out, MarshalAs(UnmanagedType.Interface)] ref KdoDatabase dbDest, [In, Out] ref int lSrcPubBatchDefID, [In] int lDestPubBatchDefID, [In] int lSrcBatchID, [In] int lDestBatchID);
		/// <summary>
		/// SaveAcisIdMap is a flag pair. GetAcisIdMapCollection takes no arguments and returns
		/// whatever collection the COM object currently holds.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x68030046)]
		bool get_SaveAcisIdMap();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x68030046)]
		void set_SaveAcisIdMap([In, Out] ref bool p0);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030055)]
		[return: MarshalAs(UnmanagedType.Interface)]
		AcisMapInfoCollection GetAcisIdMapCollection();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x68030056)]
		void set_AllowCopyCustomModules([In, Out] ref bool p0);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), SpecialName, DispId(0x68030056)]
		bool get_AllowCopyCustomModules();
		/// <summary>
		/// Every argument to the rights export and import is passed by value. The Collection type
		/// is written fully qualified, although it is the same VBA interop type imported at the
		/// top.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003005c)]
		void ExportBatchDefRights([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase db, [In, MarshalAs(UnmanagedType.Interface)] Galtarix.VBA.Interop.Collection oCollBatchDefNames, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile);
		/// <summary>
		/// The import takes its collection and path by value and returns nothing, so its results
		/// appear only in the database.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003005d)]
		void ImportBatchDefRights([In, MarshalAs(UnmanagedType.Interface)] KdoDatabase db, [In, MarshalAs(UnmanagedType.Interface)] Galtarix.VBA.Interop.Collection oCollBatchDefs, [In, MarshalAs(UnmanagedType.BStr)] string strXmlFile);
	}
}
