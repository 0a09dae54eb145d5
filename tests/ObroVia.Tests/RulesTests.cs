using System;
using System.IO;
using Galtarix.ASBU;
using Galtarix.IObroVia;
using Galtarix.ObroVia;
using Xunit;

namespace ObroVia.Tests
{
	/// <summary>The rules the jobs rest on: SQL literals, export statements, column values, Oracle.</summary>
	public class RulesTests
	{
		[Fact]
		public void SqlLiterals_FollowTheValueTypeAndTheEngine()
		{
			DorvolinSQLFormatter oSqlServer = new DorvolinSQLFormatter(new DorvolinSqlFormatterHelper());
			DateTime dtWhen = new DateTime(2024, 3, 5, 14, 30, 0);

			Assert.Equal("N'O''Brien'", oSqlServer.Format("O'Brien"));
			Assert.Equal("'2024-03-05 14:30:00'", oSqlServer.Format(dtWhen));
			Assert.Equal("NULL", oSqlServer.Format(DBNull.Value));
			Assert.Equal("0", oSqlServer.Format(false));
			Assert.Equal("1.5", oSqlServer.Format(1.5));
			Assert.Equal("'ab-cd'", oSqlServer.Format(ObroViaDataTypeEnum.OBROVIA_GUID, "AB-CD"));
			Assert.Equal("7", oSqlServer.Format(ObroViaDataTypeEnum.OBROVIA_ID, 7));

			DorvolinSQLFormatter oDb2 = new DorvolinSQLFormatter(new Galtarix.ObroVia.Dbms.IbmDb2.FormatterHelper());
			Assert.Equal("N'O' || '''' || N'Brien'", oDb2.Format("O'Brien"));
			Assert.Equal("'2024-03-05 14:30:00.000000'", oDb2.Format(dtWhen));

			DorvolinSQLFormatter oAccess = new DorvolinSQLFormatter(new Galtarix.ObroVia.Dbms.AdoAccess.FormatterHelper());
			Assert.Equal("#2024-03-05 14:30:00#", oAccess.Format(dtWhen));
			Assert.Equal("'O''Brien'", oAccess.Format("O'Brien"));

			// No helper: the default literals
			DorvolinSQLFormatter oDefault = new DorvolinSQLFormatter(null);
			Assert.Equal("1", oDefault.Format(true));
			Assert.Equal("N'O''Brien'", oDefault.Format("O'Brien"));
		}

		[Fact]
		public void NullOfStringType_IsExportedAsEmptyString()
		{
			DorvolinDataReaderTypes();
			Assert.Equal("", DorvolinSQLFormatter.FormatNullValue(DBNull.Value, ObroViaDataTypeEnum.ObroViaWChar));
			Assert.Equal(DBNull.Value, DorvolinSQLFormatter.FormatNullValue(DBNull.Value, ObroViaDataTypeEnum.ObroViaInt8));
		}

		/// <summary>The reader's answer for a text field is a string type to the formatter.</summary>
		private static void DorvolinDataReaderTypes()
		{
			System.Data.DataTable oTable = new System.Data.DataTable();
			oTable.Columns.Add("T", typeof(string));
			oTable.Rows.Add("x");
			DorvolinDataReader oReader = new DorvolinDataReader(oTable.CreateDataReader());
			Assert.True(DorvolinSQLFormatter.IsStringDataType(oReader.GetFieldDataType(0)));
		}

		[Fact]
		public void ExportStatement_JoinsConditionsAndOrdersWhenAsked()
		{
			DorvolinExportTables oTables = new DorvolinExportTables();
			oTables.AddTable("Document", "DocID, Title", "DocID");
			oTables.InsertTable(0, "Batch", "BatchID");
			oTables.AddWhereCondition("BatchID = 1");
			oTables.AddWhereCondition("BatchID > 0");

			Assert.Equal("SELECT BatchID FROM Batch WHERE BatchID = 1 AND BatchID > 0  ",
				oTables.FormatExportStatement((IDorvolinExportTable)oTables.Tables[0]));
			Assert.Equal("SELECT DocID, Title FROM Document WHERE BatchID = 1 AND BatchID > 0 ORDER BY DocID ",
				oTables.FormatExportStatement((IDorvolinExportTable)oTables.Tables[1]));
		}

		[Fact]
		public void ColumnValues_TranslationBeforeColumnValue_NoLookupNoTranslation()
		{
			DorvolinColumnValues oValues = new DorvolinColumnValues();
			oValues.AddColumnValue("Batch", "BatchID", 7);
			oValues.AddLookupValue("Batch", "BatchID", 1L, 9);

			Assert.Equal(9, oValues.GetValue("Batch", "BatchID", 1, 1));
			Assert.Equal(7, oValues.GetValue("Batch", "BatchID", 2, 2));
			Assert.Equal(7, oValues.GetValue("Batch", "BatchID", null, 1));
			Assert.Equal(3, oValues.GetValue("Batch", "Priority", 3, 3));
		}

		/// <summary>An exception shaped like the Oracle provider's: its error number under Errors[0].Number.</summary>
		private class ProviderException : Exception
		{
			public class Error { public int Number { get; set; } }
			public class ErrorList { public Error this[int i] { get { return m_oError; } } public Error m_oError; }
			public ProviderException(int nNumber, string strMessage) : base(strMessage)
			{
				Errors = new ErrorList { m_oError = new Error { Number = nNumber } };
			}
			public ErrorList Errors { get; private set; }
		}

		private static ObroViaErrorEnum OracleError(Exception oException)
		{
			ObroViaException oEx = Assert.ThrowsAny<ObroViaException>(() =>
				Galtarix.ObroVia.Dbms.Oracle.OracleException.Raise(ObroViaErrorEnum.E_SQL_EXEC_FAILED, oException));
			return (ObroViaErrorEnum)(oEx.ErrorCode & 0xffff);
		}

		[Fact]
		public void OracleErrors_AreTranslatedFromNumberOrMessage()
		{
			Assert.Equal(ObroViaErrorEnum.DORVOLIN_DBERR_DEADLOCK, OracleError(new ProviderException(60, "deadlock")));
			Assert.Equal(ObroViaErrorEnum.DORVOLIN_DBERR_DUPLICATEOBJECT,
				OracleError(new Exception("ORA-00001: unique constraint violated")));
			Assert.Equal(ObroViaErrorEnum.DORVOLIN_DBERR_CANTCONTACTSERVER,
				OracleError(new Exception("Connection request timed out")));
			Assert.Equal(ObroViaErrorEnum.E_SQL_EXEC_FAILED, OracleError(new Exception("something else")));
			Assert.Equal(ObroViaErrorEnum.DORVOLIN_DBERR_UNSUPPORTED, OracleError(
				new ObroViaException(ObroViaErrorEnum.DORVOLIN_DBERR_UNSUPPORTED, "", "", "")));
		}

		[Fact]
		public void OracleConnectionString_ComesFromTheSettingsFile()
		{
			string strFile = Path.Combine(Path.GetTempPath(), "ObroVia-" + Guid.NewGuid().ToString("N") + ".config");
			File.WriteAllText(strFile, "<ObroViaConfig><OracleServiceName>capsvc</OracleServiceName>" +
				"<OracleUserID>capture</OracleUserID><OraclePassword>p;w</OraclePassword></ObroViaConfig>");
			Environment.SetEnvironmentVariable("GALTARIX_OBROVIA_CONFIG", strFile);
			try
			{
				string strConnection = new Galtarix.ObroVia.Dbms.Oracle.ConnectionStringGenerator(
					new DorvolinConfig("given")).ConnectionString;
				Assert.Equal("Data Source=capsvc;User Id=capture;Password=p;w;Pooling=false;", strConnection);
			}
			finally
			{
				Environment.SetEnvironmentVariable("GALTARIX_OBROVIA_CONFIG", null);
				File.Delete(strFile);
			}
		}

		[Fact]
		public void DataProviders_AreLoadedByAssemblyName()
		{
			IDataProvider oOracle = DataProviderLoader.OracleDataProvider;
			IDataProvider oDb2 = DataProviderLoader.Db2DataProvider;

			Assert.Equal("DorvolinOracle", oOracle.GetType().Assembly.GetName().Name);
			Assert.Equal("DorvolinIbmDb2", oDb2.GetType().Assembly.GetName().Name);
			Assert.Same(oOracle, DataProviderLoader.OracleDataProvider);

			// The Oracle connection is made by the loaded provider; no engine here: opening fails translated
			Galtarix.ObroVia.Dbms.Oracle.Connection oConnection =
				new Galtarix.ObroVia.Dbms.Oracle.Connection("Data Source=capsvc;User Id=u;Password=p;", 30);
			Assert.ThrowsAny<ObroViaException>(() => oConnection.Open());
			Assert.False(oConnection.IsOpen());
		}
	}
}
