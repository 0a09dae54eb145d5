using System;
using System.Data;
using System.Data.Common;
using Galtarix.IObroVia;

namespace Galtarix.ObroVia.Dbms
{
	/// <summary>
	/// What the SQL Server and Oracle connections share over their ADO.NET connection: transactions,
	/// statements and readers. Each engine turns a provider's error into its own exception (RaiseError).
	/// </summary>
	internal abstract class EngineConnection : DorvolinConnection
	{
		private readonly int m_nCommandTimeout;
		private DbTransaction m_oTransaction;

		protected EngineConnection(int nCommandTimeout)
		{
			m_nCommandTimeout = nCommandTimeout;
		}

		/// <summary>
		/// Throw the engine's exception for an error of its provider; oCommand is the failing command or null.
		/// </summary>
		protected abstract void RaiseError(ObroViaErrorEnum eError, Exception oException, IDbCommand oCommand);

		public override bool IsOpen()
		{
			return m_oConnection.State == ConnectionState.Open;
		}

		public override void BeginTransaction()
		{
			if (null != m_oTransaction)
				ObroViaException.Raise(ObroViaErrorEnum.E_DB_NO_NESTED_TRANSACTIONS);
			try
			{
				m_oTransaction = m_oConnection.BeginTransaction();
			}
			catch (Exception oEx)
			{
				RaiseError(ObroViaErrorEnum.E_DB_TRANSACTION_BEGIN_FAILED, oEx, null);
			}
		}

		public override void CommitTransaction()
		{
			if (null == m_oTransaction)
				ObroViaException.Raise(ObroViaErrorEnum.E_DB_NO_TRANSACTION);
			try
			{
				m_oTransaction.Commit();
				m_oTransaction = null;
			}
			catch (Exception oEx)
			{
				RaiseError(ObroViaErrorEnum.E_DB_TRANSACTION_COMMIT_FAILED, oEx, null);
			}
		}

		public override void RollbackTransaction()
		{
			if (null == m_oTransaction)
				ObroViaException.Raise(ObroViaErrorEnum.E_DB_NO_TRANSACTION);
			try
			{
				m_oTransaction.Rollback();
			}
			catch (Exception oEx)
			{
				RaiseError(ObroViaErrorEnum.E_DB_TRANSACTION_ROLLBACK_FAILED, oEx, null);
			}
			finally
			{
				m_oTransaction = null;
			}
		}

		public override bool IsInTransaction()
		{
			return null != m_oTransaction;
		}

		public override int Execute(string strSQL, bool bWantReturn)
		{
			DbCommand oCommand = NewCommand(strSQL, CommandType.Text);
			try
			{
				return oCommand.ExecuteNonQuery();
			}
			catch (Exception oEx)
			{
				RaiseError(ObroViaErrorEnum.E_SQL_EXEC_FAILED, oEx, oCommand);
				return 0;
			}
		}

		public override IDorvolinDataReader GetDataReader(string strSQL)
		{
			DbCommand oCommand = NewCommand(strSQL, CommandType.Text);
			try
			{
				return new DorvolinDataReader(oCommand.ExecuteReader());
			}
			catch (Exception oEx)
			{
				RaiseError(ObroViaErrorEnum.E_GET_DATAREADER_FAILED, oEx, oCommand);
				return null;
			}
		}

		/// <summary>A command of the connection, in its transaction where one is open.</summary>
		protected DbCommand NewCommand(string strText, CommandType eType)
		{
			DbCommand oCommand = m_oConnection.CreateCommand();
			oCommand.CommandText = strText;
			oCommand.CommandType = eType;
			oCommand.CommandTimeout = m_nCommandTimeout;
			oCommand.Transaction = m_oTransaction;
			return oCommand;
		}
	}
}
