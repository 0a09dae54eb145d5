using Galtarix.IObroVia;

namespace Galtarix.ObroVia.Dbms.AdoAccess
{
	/// <summary>
	/// The connection type of the Access (Jet over OLE DB) connection.
	/// </summary>
	internal static class ConnectionType
	{
		internal const DorvolinConnectionTypeEnum DORVOLIN_CONNECTION_ADO_Access =
			DorvolinConnectionTypeEnum.DORVOLIN_CONNECTION_ADO_Access;
	}
}
