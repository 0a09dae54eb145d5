using System;
using System.Data;
using Galtarix.ASBU;
using Galtarix.IObroVia;

namespace Galtarix.ObroVia.Dbms.Oracle
{
	/// <summary>
	/// Connection to an Oracle database through the Oracle provider assembly (DataProviderLoader).
	/// </summary>
	internal class Connection : EngineConnection
	{
		internal Connection(string strConnectionString, int nCommandTimeout) : base(nCommandTimeout)
		{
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

		public override string[] GetSchema()
		{
			return new SchemaGetter(this).GetSchema();
		}

		protected override void RaiseError(ObroViaErrorEnum eError, Exception oException, IDbCommand oCommand)
		{
			OracleException.Raise(eError, oException, this, oCommand);
		}
	}
}
