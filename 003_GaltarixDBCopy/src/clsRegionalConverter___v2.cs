#pragma warning disable CS1591
namespace Galtarix.DBCopy
{
	using Galtarix.IKdoLib;
	using Galtarix.MSXML.Interop;
	using Galtarix.ScrRun.Interop;
	using Galtarix.VBA.Interop;
	using System;
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	
	
	/// <summary>
	/// The Guid must equal the interface ID the COM object exposes, because a cast to this
	/// interface asks the object for exactly that ID and fails if it differs.
	/// </summary>
	[ComImport()]
	[Guid("81F932A5-A59A-4569-9BE8-B57A1B5B9D60")]
	[TypeLibType(((short)(16)))]
	public interface clsRegionalConverter___v2
	{
		
		/// <summary>
		/// Properties with only a get accessor are read-only from managed code, and the DispId on
		/// the property must match the one on its accessor so both resolve to the same COM member.
		/// </summary>
		[DispId(1745027079)]
		string LocalizationID
		{
			[MethodImpl(MethodImplOptions.InternalCall)]
			[DispId(1745027079)]
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
		}
		
		[DispId(1745027078)]
		string DecimalSymbol
		{
			[MethodImpl(MethodImplOptions.InternalCall)]
			[DispId(1745027078)]
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
		}
		
		[DispId(1745027077)]
		string DateFormat
		{
			[MethodImpl(MethodImplOptions.InternalCall)]
			[DispId(1745027077)]
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
		}
		
		[DispId(1745027076)]
		string TimeFormat
		{
			[MethodImpl(MethodImplOptions.InternalCall)]
			[DispId(1745027076)]
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
		}
		
		[DispId(1745027075)]
		string ConvertLocalizationID
		{
			[MethodImpl(MethodImplOptions.InternalCall)]
			[DispId(1745027075)]
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
			// The setter shares the getter's DispId, making the pair the get and put sides of one
			// COM property, and passes the value in only as a BSTR.
			[MethodImpl(MethodImplOptions.InternalCall)]
			[DispId(1745027075)]
			[param: In()]
			[param: MarshalAs(UnmanagedType.BStr)]
			set;
		}
		
		[DispId(1745027074)]
		string ConvertDecimalSymbol
		{
			[MethodImpl(MethodImplOptions.InternalCall)]
			[DispId(1745027074)]
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall)]
			[DispId(1745027074)]
			[param: In()]
			[param: MarshalAs(UnmanagedType.BStr)]
			set;
		}
		
		[DispId(1745027073)]
		string ConvertDateFormat
		{
			[MethodImpl(MethodImplOptions.InternalCall)]
			[DispId(1745027073)]
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall)]
			[DispId(1745027073)]
			[param: In()]
			[param: MarshalAs(UnmanagedType.BStr)]
			set;
		}
		
		[DispId(1745027072)]
		string ConvertTimeFormat
		{
			[MethodImpl(MethodImplOptions.InternalCall)]
			[DispId(1745027072)]
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall)]
			[DispId(1745027072)]
			[param: In()]
			[param: MarshalAs(UnmanagedType.BStr)]
			set;
		}
		
		/// <summary>
		/// Because the document is passed by ref in both directions, the caller's variable may
		/// point to a different object after the call returns.
		/// </summary>
		[DispId(1610809354)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void SetupXMLToUniversal([In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref IXMLDOMDocument oXmlDocument);
		
		/// <summary>
		/// This overload takes Collection objects, while SetupDbToLocal and the numbered overloads
		/// take Dictionary objects, so callers must pass the type each signature names.
		/// </summary>
		[DispId(1610809355)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void SetupDbToUniversal([In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oDatabase, [In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref Collection oBatchClassIDs, [In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref Collection oDocClassIDs, [In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref Collection oFieldDefIDs);
		
		[DispId(1610809356)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void RuntimeDbToUniversal([In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oDatabase);
		
		[DispId(1610809357)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void SetupDbToLocal([In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oDatabase, [In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref Dictionary oBatchClassIDs, [In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref Dictionary oDocClassIDs, [In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref Dictionary oFieldDefIDs);
		
		[DispId(1610809358)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void RuntimeDbToLocal([In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oDatabase);
		
		[DispId(1610809359)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void SetupXMLFileToLocal([In()] [MarshalAs(UnmanagedType.BStr)] string strXmlFile);
		
		/// <summary>
		/// The getter and setter are plain methods marked SpecialName rather than a C# property
		/// because the setter takes its value by ref, which a property setter cannot declare; both
		/// carry DispId 1745027088, so they act on the same COM property.
		/// </summary>
		[DispId(1745027088)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialName()]
		int get_PubBatchDefID();
		
		/// <summary>
		/// The value is passed by reference in both directions, so the callee can write back into
		/// the caller's int.
		/// </summary>
		[DispId(1745027088)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialName()]
		void set_PubBatchDefID([In(), Out()] ref int p0);
		
		/// <summary>
		/// Same get and set pattern as the pair above, sharing DispId 1745027089.
		/// </summary>
		[DispId(1745027089)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialName()]
		int get_BatchID();
		
		[DispId(1745027089)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		[System.Runtime.CompilerServices.SpecialName()]
		void set_BatchID([In(), Out()] ref int p0);
		
		/// <summary>
		/// Like the four properties at the top, these read-only properties each have their own
		/// DispId, here 1745027090 to 1745027093.
		/// </summary>
		[DispId(1745027093)]
		string UniversalLocalizationID
		{
			[MethodImpl(MethodImplOptions.InternalCall)]
			[DispId(1745027093)]
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
		}
		
		[DispId(1745027092)]
		string UniversalDecimalSymbol
		{
			[MethodImpl(MethodImplOptions.InternalCall)]
			[DispId(1745027092)]
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
		}
		
		[DispId(1745027091)]
		string UniversalDateFormat
		{
			[MethodImpl(MethodImplOptions.InternalCall)]
			[DispId(1745027091)]
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
		}
		
		[DispId(1745027090)]
		string UniversalTimeFormat
		{
			[MethodImpl(MethodImplOptions.InternalCall)]
			[DispId(1745027090)]
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
		}
		
		/// <summary>
		/// Unlike the first SetupDbToUniversal, this one takes an extra folder-class dictionary and
		/// uses Dictionary for every ID set, under a separate DispId.
		/// </summary>
		[DispId(1610809368)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void SetupDbToUniversal2([In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oDatabase, [In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref Dictionary oBatchClassIDs, [In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref Dictionary oFolderClassIds, [In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref Dictionary oDocClassIDs, [In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref Dictionary oFieldDefIDs);
		
		[DispId(1610809369)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void SetupDbToLocal2([In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oDatabase, [In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref Dictionary oBatchClassIDs, [In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref Dictionary oFolderClassIds, [In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref Dictionary oDocClassIDs, [In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref Dictionary oFieldDefIDs);
		
		/// <summary>
		/// With no MarshalAs attribute, COM interop marshals this bool by reference as a
		/// VARIANT_BOOL, so the callee can change the caller's flag.
		/// </summary>
		[DispId(1610809370)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void TranslateDb([In(), Out()] [MarshalAs(UnmanagedType.Interface)] ref KdoDatabase oDatabase, [In(), Out()] ref bool bToUniversal);
	}
}
#pragma warning restore CS1591
