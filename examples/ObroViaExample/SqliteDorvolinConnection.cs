using System;
using System.Data;
using System.Data.Common;
using Galtarix.IObroVia;
using Galtarix.ObroVia;
using Mono.Data.Sqlite;

namespace ObroViaExample
{
	/// <summary>
	/// The caller's own connection: a SQLite database file through Mono.Data.Sqlite.
	/// </summary>
	public class SqliteDorvolinConnection : DorvolinConnection
	{
		private readonly string m_strFile;
		private DbTransaction m_oTransaction;

		public SqliteDorvolinConnection(string strFile)
		{
			m_strFile = strFile;
			m_oConnection = new SqliteConnection("Data Source=" + strFile + ";Version=3;");
		}

		/// <summary>SQLite literals: strings without the N prefix.</summary>
		private class SqliteFormatterHelper : DorvolinSqlFormatterHelper
		{
			public override string StringFormat(string strValue)
			{
				return "'" + strValue + "'";
			}
		}

		public override string Name { get { return m_strFile; } }
		public override string ConnectionString { get { return m_oConnection.ConnectionString; } }
		public override IDorvolinSQLFormatterHelper FormatterHelper { get { return new SqliteFormatterHelper(); } }

		public override void Open()
		{
			if (m_oConnection.State == ConnectionState.Closed)
				m_oConnection.Open();
		}

		public override void Close()
		{
			m_oConnection.Close();
		}

		public override bool IsOpen()
		{
			return m_oConnection.State == ConnectionState.Open;
		}

		public override void BeginTransaction()
		{
			m_oTransaction = m_oConnection.BeginTransaction();
		}

		public override void CommitTransaction()
		{
			m_oTransaction.Commit();
			m_oTransaction = null;
		}

		public override void RollbackTransaction()
		{
			m_oTransaction.Rollback();
			m_oTransaction = null;
		}

		public override bool IsInTransaction()
		{
			return m_oTransaction != null;
		}

		public override int Execute(string strSQL, bool bWantReturn)
		{
			return Command(strSQL).ExecuteNonQuery();
		}

		public override IDorvolinDataReader GetDataReader(string strSQL)
		{
			return new DorvolinDataReader(Command(strSQL).ExecuteReader());
		}

		/// <summary>A statement with its values as parameters (@p0, @p1, ...).</summary>
		public int Execute(string strSQL, params object[] aoValues)
		{
			DbCommand oCommand = Command(strSQL);
			for (int i = 0; i < aoValues.Length; i++)
				oCommand.Parameters.Add(new SqliteParameter("@p" + i, aoValues[i] ?? DBNull.Value));
			return oCommand.ExecuteNonQuery();
		}

		private DbCommand Command(string strSQL)
		{
			DbCommand oCommand = m_oConnection.CreateCommand();
			oCommand.CommandText = strSQL;
			oCommand.Transaction = m_oTransaction;
			return oCommand;
		}
	}
}
