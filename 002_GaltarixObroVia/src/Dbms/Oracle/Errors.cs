namespace Galtarix.ObroVia.Dbms.Oracle
{
	/// <summary>
	/// Oracle provider messages that carry no ORA- number.
	/// </summary>
	internal static class Errors
	{
		/// <summary>The provider's message when no pooled connection could be had in time.</summary>
		internal const string OracleConnectionRequestTimeout = "Connection request timed out";
	}
}
