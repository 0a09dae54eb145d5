using System;
using System.IO;
using System.Xml;
using Galtarix.ASBU.Configuration;
using Galtarix.IObroVia;

namespace Galtarix.ObroVia
{
	/// <summary>
	/// Settings of the database library, kept in an XML file: one element per setting under the root
	/// element ObroViaConfig, e.g. &lt;CommandTimeout&gt;30&lt;/CommandTimeout&gt;. The file is
	/// GALTARIX_OBROVIA_CONFIG, else ObroVia.config in the capture application's server folder.
	/// The activation password it is given is kept as given.
	/// </summary>
	public class DorvolinConfig : IDorvolinConfig
	{
		private const string cm_strRoot = "ObroViaConfig";

		private readonly string m_strFile;
		private readonly XmlDocument m_oDocument = new XmlDocument();
		private string m_strPassword;

		public DorvolinConfig(string strPassword)
		{
			m_strPassword = strPassword;
			m_strFile = FilePath;
			if (File.Exists(m_strFile))
				m_oDocument.Load(m_strFile);
			else
				m_oDocument.AppendChild(m_oDocument.CreateElement(cm_strRoot));
		}

		/// <summary>The settings file.</summary>
		public static string FilePath
		{
			get
			{
				string strFile = Environment.GetEnvironmentVariable("GALTARIX_OBROVIA_CONFIG");
				return string.IsNullOrEmpty(strFile) ? Path.Combine(AscentInfo.ServerPath, "ObroVia.config") : strFile;
			}
		}

		/// <summary>The activation password the library's parts pass to the settings.</summary>
		public static string ActivationPassword
		{
			get { return new DorvolinConfig(null).Read("ActivationPassword", ""); }
		}

		/// <summary>The password of the product's own SQL Server (MSDE) login.</summary>
		public static string MsdePassword
		{
			get { return new DorvolinConfig(null).Read("MsdePassword", ""); }
		}

		public string Password
		{
			get { return m_strPassword; }
			set { m_strPassword = value; }
		}

		public int CommandTimeout
		{
			get { return int.Parse(Read("CommandTimeout", "30")); }
		}

		public bool IsAscentCaptureInstance
		{
			get { return bool.Parse(Read("IsAscentCaptureInstance", "false")); }
		}

		public bool LogDeadLockErrors
		{
			get { return bool.Parse(Read("LogDeadLockErrors", "false")); }
		}

		public string SqlServer
		{
			get { return Read("SqlServer", "localhost"); }
		}

		public string SqlServerInstance
		{
			get { return Read("SqlServerInstance", ""); }
		}

		public string SqlDatabase
		{
			get { return Read("SqlDatabase", "ACSystem"); }
		}

		public string DatabaseName
		{
			get { return SqlDatabase; }
		}

		public string SqlUserID
		{
			get { return Read("SqlUserID", ""); }
		}

		public string SqlPassword
		{
			get { return Read("SqlPassword", ""); }
			set { Write("SqlPassword", value); }
		}

		/// <summary>Former passwords of the SQL login, separated by ';', tried when the current one fails.</summary>
		public string[] OldSqlPasswords
		{
			get { return Read("OldSqlPasswords", "").Split(new char[] { ';' }, StringSplitOptions.RemoveEmptyEntries); }
		}

		public string SqlServerBackupFile
		{
			get { return Read("SqlServerBackupFile", ""); }
			set { Write("SqlServerBackupFile", value); }
		}

		public string OracleServiceName
		{
			get { return Read("OracleServiceName", ""); }
		}

		public string OracleUserID
		{
			get { return Read("OracleUserID", ""); }
		}

		public string OraclePassword
		{
			get { return Read("OraclePassword", ""); }
		}

		private string Read(string strName, string strDefault)
		{
			XmlNode oNode = m_oDocument.DocumentElement.SelectSingleNode(strName);
			return oNode == null ? strDefault : oNode.InnerText;
		}

		private void Write(string strName, string strValue)
		{
			XmlNode oNode = m_oDocument.DocumentElement.SelectSingleNode(strName);
			if (oNode == null)
				oNode = m_oDocument.DocumentElement.AppendChild(m_oDocument.CreateElement(strName));
			oNode.InnerText = strValue;
			m_oDocument.Save(m_strFile);
		}
	}
}
