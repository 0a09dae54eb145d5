using System;
using System.Data;
using System.Data.Common;
using Galtarix.ASBU;
using Galtarix.IObroVia;

namespace Galtarix.ObroVia.Dbms.Oracle
{
	/// <summary>
	/// Connection to an Oracle database through the Oracle provider assembly (DataProviderLoader).
	/// </summary>
	internal class Connection : DorvolinConnection
	{
		private readonly int m_nCommandTimeout;
		private DbTransaction m_oTransaction;

		internal Connection(string strConnectionString, int nCommandTimeout)
		{
			m_nCommandTimeout = nCommandTimeout;
			IDataProvider oProvider = DataProviderLoader.OracleDataProvider;
			if (null == oProvider)
				OracleException.Raise(ObroViaErrorEnum.E_DATAPROVIDER_NOT_LOADED, new InvalidOperationException(
					"The Oracle data provider (DorvolinOracle) could not be loaded."));
			m_oConnection = oProvider.CreateConnection(strConnectionString);
		}

		public override string Name
		{
			get { return m_oConnection.DataSource; }
		}

		public override string ConnectionString
		{
			get { return m_oConnection.ConnectionString; }
		}

		public override IDorvolinSQLFormatterHelper FormatterHelper
		{
			get { return new FormatterHelper(); }
		}

		public override void Open()
		{
			try
			{
				if (m_oConnection.State == ConnectionState.Closed)
					m_oConnection.Open();
			}
			catch (Exception oEx)
			{
				OracleException.Raise(ObroViaErrorEnum.E_DB_OPEN_FAILED, oEx, this, null);
			}
		}

		public override void Close()
		{
			try
			{
				if (m_oConnection.State != ConnectionState.Closed)
					m_oConnection.Close();
			}
			catch (Exception oEx)
			{
				OracleException.RaiseIfNotNetworkIOError(ObroViaErrorEnum.E_DB_CLOSE_FAILED, oEx);
			}
		}

		public override bool IsOpen()
		{
			return m_oConnection.State == ConnectionState.Open;
		}

		public override void BeginTransaction()
		{
			if (null != m_oTransaction)
				OracleException.Raise(ObroViaErrorEnum.E_DB_NO_NESTED_TRANSACTIONS);
			try
			{
				m_oTransaction = m_oConnection.BeginTransaction();
			}
			catch (Exception oEx)
			{
				OracleException.Raise(ObroViaErrorEnum.E_DB_TRANSACTION_BEGIN_FAILED, oEx, this, null);
			}
		}

		public override void CommitTransaction()
		{
			if (null == m_oTransaction)
				OracleException.Raise(ObroViaErrorEnum.E_DB_NO_TRANSACTION);
			try
			{
				m_oTransaction.Commit();
				m_oTransaction = null;
			}
			catch (Exception oEx)
			{
				OracleException.Raise(ObroViaErrorEnum.E_DB_TRANSACTION_COMMIT_FAILED, oEx, this, null);
			}
		}

		public override void RollbackTransaction()
		{
			if (null == m_oTransaction)
				OracleException.Raise(ObroViaErrorEnum.E_DB_NO_TRANSACTION);
			try
			{
				m_oTransaction.Rollback();
			}
			catch (Exception oEx)
			{
				OracleException.Raise(ObroViaErrorEnum.E_DB_TRANSACTION_ROLLBACK_FAILED, oEx, this, null);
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
				OracleException.Raise(ObroViaErrorEnum.E_SQL_EXEC_FAILED, oEx, this, oCommand);
				return 0;
			}
		}

		public override IDorvolinDataReader GetDataReader(string strSQL)
		{
			return Reader(NewCommand(strSQL, CommandType.Text));
		}

		public override string[] GetSchema()
		{
			return new SchemaGetter(this).GetSchema();
		}

		private IDorvolinDataReader Reader(DbCommand oCommand)
		{
			try
			{
				return new DorvolinDataReader(oCommand.ExecuteReader());
			}
			catch (Exception oEx)
			{
				OracleException.Raise(ObroViaErrorEnum.E_GET_DATAREADER_FAILED, oEx, this, oCommand);
				return null;
			}
		}

		private DbCommand NewCommand(string strText, CommandType eType)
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
