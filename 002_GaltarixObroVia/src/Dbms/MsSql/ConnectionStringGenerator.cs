using System.Data.SqlClient;
using Galtarix.IObroVia;

namespace Galtarix.ObroVia.Dbms.MsSql
{
	/// <summary>
	/// Builds the SQL Server connection strings (the library's database and master) from the settings.
	/// </summary>
	internal class ConnectionStringGenerator
	{
		private readonly IDorvolinConfig m_oConfig;

		internal ConnectionStringGenerator(IDorvolinConfig oConfig)
		{
			m_oConfig = oConfig;
		}

		internal string ConnectionString
		{
			get { return Build(m_oConfig.DatabaseName); }
		}

		internal string MasterConnectionString
		{
			get { return Build("master"); }
		}

		private string Build(string strDatabase)
		{
			SqlConnectionStringBuilder oBuilder = new SqlConnectionStringBuilder();
			// SQL Server names an instance as server\instance
			oBuilder.DataSource = m_oConfig.SqlServerInstance.Length > 0
				? m_oConfig.SqlServer + "\\" + m_oConfig.SqlServerInstance
				: m_oConfig.SqlServer;
			oBuilder.InitialCatalog = strDatabase;
			if (m_oConfig.SqlUserID.Length == 0)
			{
				oBuilder.IntegratedSecurity = true;
			}
			else
			{
				oBuilder.UserID = m_oConfig.SqlUserID;
				oBuilder.Password = m_oConfig.SqlPassword;
			}
			oBuilder.Pooling = false;
			return oBuilder.ConnectionString;
		}
	}
}
