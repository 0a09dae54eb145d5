using System;
using System.Data.SqlClient;
using Galtarix.IObroVia;

namespace Galtarix.ObroVia.Dbms.MsSql
{
	/// <summary>
	/// Exception thrown for SQL Server data access errors.
	/// </summary>
	internal class MsSqlException : ObroViaException
	{
		public MsSqlException(ObroViaErrorEnum eError, string strMessage, string strSource, string strStackTrace)
			: base(eError, strMessage, strSource, strStackTrace)
		{
		}

		internal static new void Raise(ObroViaErrorEnum eError, Exception oException)
		{
			Raise(eError, oException, null);
		}

		/// <summary>
		/// Raise an MsSqlException from an underlying exception; the library's own pass unchanged.
		/// </summary>
		internal static new void Raise(ObroViaErrorEnum eError, Exception oException, System.Data.IDbCommand oCommand)
		{
			if (oException is ObroViaException)
				throw oException;

			string strMessage = oException.Message;
			SqlException oSqlException = oException as SqlException;
			if (null != oSqlException)
				strMessage += " (" + oSqlException.Number + ") ";
			if (null != oCommand)
				strMessage += "\n(" + oCommand.CommandText + ")";
			throw new MsSqlException(eError, strMessage, oException.Source, oException.StackTrace);
		}
	}
}
