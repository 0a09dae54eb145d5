using System;
using System.Data;
using System.Data.SqlClient;
using Galtarix.IObroVia;

namespace Galtarix.ObroVia.Dbms.MsSql
{
	/// <summary>
	/// Connection to a SQL Server database through System.Data.SqlClient.
	/// </summary>
	internal class Connection : EngineConnection
	{
		private const int cm_nLoginFailed = 18456;

		private string m_strConnectionString;

		internal Connection(int nCommandTimeout) : this("", nCommandTimeout)
		{
		}

		internal Connection(string strConnectionString, int nCommandTimeout) : base(nCommandTimeout)
		{
			m_strConnectionString = strConnectionString;
			m_oConnection = new SqlConnection(strConnectionString);
		}

		private SqlConnection SqlConnection
		{
			get { return (SqlConnection)m_oConnection; }
		}

		public override string Name
		{
			get { return SqlConnection.Database; }
		}

		public override string ConnectionString
		{
			get { return m_strConnectionString; }
		}

		public override IDorvolinSQLFormatterHelper FormatterHelper
		{
			get { return new DorvolinSqlFormatterHelper(); }
		}

		public override void Open()
		{
			try
			{
				if (m_oConnection.State == ConnectionState.Closed)
				{
					m_oConnection.ConnectionString = m_strConnectionString;
					m_oConnection.Open();
				}
			}
			catch (Exception oEx)
			{
				MsSqlException.Raise(ObroViaErrorEnum.E_DB_OPEN_FAILED, oEx);
			}
		}

		/// <summary>
		/// Open the connection; where the login fails, try the former passwords of the settings.
		/// </summary>
		/// <returns>The former password that opened it, or null when the current one did.</returns>
		internal string OpenReTryOldPWDs()
		{
			if (IsOpen())
				return null;
			try
			{
				m_oConnection.ConnectionString = m_strConnectionString;
				m_oConnection.Open();
				return null;
			}
			catch (SqlException oEx)
			{
				if (oEx.Number != cm_nLoginFailed)
					MsSqlException.Raise(ObroViaErrorEnum.E_DB_OPEN_FAILED, oEx);

				SqlConnectionStringBuilder oBuilder = new SqlConnectionStringBuilder(m_strConnectionString);
				foreach (string strOldPassword in new DorvolinConfig(DorvolinConfig.ActivationPassword).OldSqlPasswords)
				{
					oBuilder.Password = strOldPassword;
					m_oConnection.ConnectionString = oBuilder.ConnectionString;
					try
					{
						m_oConnection.Open();
						m_strConnectionString = oBuilder.ConnectionString;
						return strOldPassword;
					}
					catch (SqlException oRetry)
					{
						if (oRetry.Number != cm_nLoginFailed)
							MsSqlException.Raise(ObroViaErrorEnum.E_DB_OPEN_FAILED, oRetry);
					}
				}
				MsSqlException.Raise(ObroViaErrorEnum.E_DB_OPEN_FAILED, oEx);
				return null;
			}
		}

		public override void Create()
		{
			IDorvolinConfig oConfig = new DorvolinConfig(DorvolinConfig.ActivationPassword);
			SetConnectionString(new ConnectionStringGenerator(oConfig).MasterConnectionString);
			CreateInternal(oConfig);
		}

		/// <summary>
		/// Create the settings' database where it does not exist and make it this connection's.
		/// </summary>
		internal void CreateInternal(IDorvolinConfig oConfig)
		{
			try
			{
				Open();
				string strDatabase = oConfig.DatabaseName;
				using (SqlCommand oCommand = (SqlCommand)NewCommand("SELECT DB_ID(@name)", CommandType.Text))
				{
					oCommand.Parameters.AddWithValue("@name", strDatabase);
					if (oCommand.ExecuteScalar() is DBNull)
						Execute("CREATE DATABASE [" + strDatabase.Replace("]", "]]") + "]", false);
				}
				SqlConnection.ChangeDatabase(strDatabase);
				m_strConnectionString = new ConnectionStringGenerator(oConfig).ConnectionString;
			}
			catch (Exception oEx)
			{
				MsSqlException.Raise(ObroViaErrorEnum.E_DB_CREATE_FAILED, oEx);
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
				MsSqlException.Raise(ObroViaErrorEnum.E_DB_CLOSE_FAILED, oEx);
			}
		}

		/// <summary>
		/// Change a login's password (sp_password); the connection opens with the new one hereafter.
		/// </summary>
		public override void ChangePassword(string strUserID, string strOld, string strNew)
		{
			SqlCommand oCommand = (SqlCommand)NewCommand("sp_password", CommandType.StoredProcedure);
			try
			{
				oCommand.Parameters.AddWithValue("@old", strOld);
				oCommand.Parameters.AddWithValue("@new", strNew);
				oCommand.Parameters.AddWithValue("@loginame", strUserID);
				oCommand.ExecuteNonQuery();

				SqlConnectionStringBuilder oBuilder = new SqlConnectionStringBuilder(m_strConnectionString);
				if (string.Equals(oBuilder.UserID, strUserID, StringComparison.OrdinalIgnoreCase))
				{
					oBuilder.Password = strNew;
					m_strConnectionString = oBuilder.ConnectionString;
				}
			}
			catch (Exception oEx)
			{
				MsSqlException.Raise(ObroViaErrorEnum.E_STORED_PROC_EXEC_FAILED, oEx, oCommand);
			}
		}

		public override string[] GetSchema()
		{
			return new SchemaGetter(this).GetSchema();
		}

		private void SetConnectionString(string strConnectionString)
		{
			m_strConnectionString = strConnectionString;
			if (m_oConnection.State == ConnectionState.Closed)
				m_oConnection.ConnectionString = strConnectionString;
		}

		protected override void RaiseError(ObroViaErrorEnum eError, Exception oException, IDbCommand oCommand)
		{
			MsSqlException.Raise(eError, oException, oCommand);
		}
	}
}
