using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Threading;
using Galtarix.IObroVia;
using Galtarix.ObroVia;
using ObroViaExample;
using Xunit;

namespace ObroVia.Tests
{
	/// <summary>Export and import on SQLite files, through the example caller's connection.</summary>
	public class ImportExportTests : IDisposable
	{
		private readonly string m_strFolder = Path.Combine(Path.GetTempPath(), "ObroViaTests-" + Guid.NewGuid().ToString("N"));
		private readonly List<SqliteDorvolinConnection> m_oConnections = new List<SqliteDorvolinConnection>();

		public ImportExportTests()
		{
			Directory.CreateDirectory(m_strFolder);
		}

		public void Dispose()
		{
			foreach (SqliteDorvolinConnection oConnection in m_oConnections)
				oConnection.Dispose();
			Directory.Delete(m_strFolder, true);
		}

		private SqliteDorvolinConnection Database(string strName, string strTables)
		{
			SqliteDorvolinConnection oConnection = new SqliteDorvolinConnection(Path.Combine(m_strFolder, strName));
			m_oConnections.Add(oConnection);
			oConnection.Open();
			oConnection.Execute(strTables, false);
			return oConnection;
		}

		private static List<string> Rows(IDorvolinConnection oConnection, string strSQL)
		{
			List<string> oRows = new List<string>();
			IDorvolinDataReader oReader = oConnection.GetDataReader(strSQL);
			for (; !oReader.IsEOF(); oReader.MoveNextRow())
			{
				string[] astrFields = new string[oReader.GetFieldCount()];
				for (int i = 0; i < astrFields.Length; i++)
				{
					object oValue = oReader.GetFieldValue(i);
					astrFields[i] = oValue is DBNull ? "NULL" : oValue is DateTime
						? ((DateTime)oValue).ToString("yyyy-MM-dd HH:mm:ss") : Convert.ToString(oValue);
				}
				oRows.Add(string.Join("|", astrFields));
			}
			oReader.CloseReader();
			return oRows;
		}

		private string ExportSample()
		{
			SqliteDorvolinConnection oSource = Database("source.db", Program.Tables);
			oSource.Execute("INSERT INTO Batch VALUES (@p0, @p1, @p2, @p3)", 1, "O'Brien", new DateTime(2024, 3, 5, 14, 30, 0), null);
			oSource.Execute("INSERT INTO Batch VALUES (@p0, @p1, @p2, @p3)", 2, "Other", new DateTime(2024, 3, 6, 9, 0, 0), 5);
			oSource.Execute("INSERT INTO Document VALUES (@p0, @p1, @p2, @p3)", 11, 1, "B", null);
			oSource.Execute("INSERT INTO Document VALUES (@p0, @p1, @p2, @p3)", 10, 1, "It's A", new DateTime(2024, 3, 5, 14, 31, 0));
			oSource.Execute("INSERT INTO Document VALUES (@p0, @p1, @p2, @p3)", 20, 2, "Other", null);

			DorvolinExportTables oTables = new DorvolinExportTables();
			oTables.AddTable("Batch", "BatchID, Name, Created, Priority");
			oTables.AddTable("Document", "DocID, BatchID, Title, Scanned", "DocID");
			oTables.AddWhereCondition("BatchID = 1");
			string strXml = Path.Combine(m_strFolder, "export.xml");
			oSource.ExportXml(strXml, "BatchExport", oTables, new DorvolinColumnValues());
			return strXml;
		}

		[Fact]
		public void ExportThenImportIntoEmptyDatabase_KeepsNullDateAndQuotes()
		{
			string strXml = ExportSample();
			SqliteDorvolinConnection oTarget = Database("target.db", Program.Tables);

			oTarget.ImportXml(strXml, false, null, null);

			Assert.Equal(new[] { "1|O'Brien|2024-03-05 14:30:00|NULL" }, Rows(oTarget, "SELECT * FROM Batch"));
			Assert.Equal(new[] { "10|1|It's A|2024-03-05 14:31:00", "11|1|B|NULL" },
				Rows(oTarget, "SELECT * FROM Document ORDER BY DocID"));
		}

		[Fact]
		public void DecimalColumn_GoesOutAndComesBackAsNumberUnderAnotherCulture()
		{
			const string strTables = "CREATE TABLE Item (ItemID INTEGER PRIMARY KEY, Cost DECIMAL(10,2));";
			SqliteDorvolinConnection oSource = Database("source.db", strTables);
			oSource.Execute("INSERT INTO Item VALUES (@p0, @p1)", 1, 12.5m);
			SqliteDorvolinConnection oTarget = Database("target.db", strTables);
			DorvolinExportTables oTables = new DorvolinExportTables();
			oTables.AddTable("Item", "ItemID, Cost");
			string strXml = Path.Combine(m_strFolder, "items.xml");

			CultureInfo oCulture = Thread.CurrentThread.CurrentCulture;
			Thread.CurrentThread.CurrentCulture = new CultureInfo("de-DE");
			try
			{
				oSource.ExportXml(strXml, "Items", oTables, new DorvolinColumnValues());
				oTarget.ImportXml(strXml, false, null, null);
			}
			finally
			{
				Thread.CurrentThread.CurrentCulture = oCulture;
			}

			Assert.Equal(new[] { "1|real" }, Rows(oTarget, "SELECT ItemID, typeof(Cost) FROM Item WHERE Cost = 12.5"));
		}

		[Fact]
		public void ImportWithOverwrite_ReplacesRowsAndAppliesValuesAndConstraints()
		{
			string strXml = ExportSample();
			SqliteDorvolinConnection oTarget = Database("target.db", Program.Tables);
			oTarget.Execute("INSERT INTO Document VALUES (@p0, @p1, @p2, @p3)", 99, 7, "old", null);

			DorvolinColumnValues oValues = new DorvolinColumnValues();
			oValues.AddColumnValue("Document", "BatchID", 7);
			oValues.AddLookupValue("Document", "DocID", 10, 110);
			DorvolinTableConstraint oConstraint = new DorvolinTableConstraint();
			oConstraint.TableName = "Document";
			oConstraint.AddColumn("Title");
			oConstraint.AddPrimaryKeyColumn("DocID");
			DorvolinTableConstraints oConstraints = new DorvolinTableConstraints();
			oConstraints.AddTableConstraint(oConstraint);

			oTarget.ImportXml(strXml, true, oValues, oConstraints);

			// Title is inserted empty and set afterwards, found by the translated key
			Assert.Equal(new[] { "11|7|B|NULL", "110|7|It's A|2024-03-05 14:31:00" },
				Rows(oTarget, "SELECT * FROM Document ORDER BY DocID"));
		}

		[Fact]
		public void FailedImport_RollsBackAndRaisesImportFailed()
		{
			string strXml = ExportSample();
			SqliteDorvolinConnection oTarget = Database("target.db",
				"CREATE TABLE Batch (BatchID INTEGER PRIMARY KEY, Name TEXT, Created DATETIME, Priority INTEGER);");
			oTarget.Execute("INSERT INTO Batch VALUES (@p0, @p1, @p2, @p3)", 5, "kept", null, null);

			ObroViaException oEx = Assert.Throws<ObroViaException>(() => oTarget.ImportXml(strXml, true, null, null));

			Assert.Equal(ObroViaErrorEnum.OBROVIA_ERROR_IMPORT_FAILED, (ObroViaErrorEnum)(oEx.ErrorCode & 0xffff));
			Assert.False(oTarget.IsInTransaction());
			Assert.Equal(new[] { "5|kept|NULL|NULL" }, Rows(oTarget, "SELECT * FROM Batch"));
		}

		/// <summary>A connection whose first insert fails with the collision error, and which notes
		/// whether each statement runs in a transaction.</summary>
		private class CollidingConnection : SqliteDorvolinConnection
		{
			public readonly List<bool> InTransaction = new List<bool>();
			private bool m_bCollided;

			public CollidingConnection(string strFile) : base(strFile)
			{
			}

			public override int Execute(string strSQL, bool bWantReturn)
			{
				if (strSQL.StartsWith("INSERT") && !m_bCollided)
				{
					m_bCollided = true;
					ObroViaException.Raise(ObroViaErrorEnum.OBROVIA_ERROR_DIANA_BARCODEUSERDLL_COLLISION);
				}
				InTransaction.Add(IsInTransaction());
				return base.Execute(strSQL, bWantReturn);
			}
		}

		[Fact]
		public void ImportThatCollides_IsDoneOnceMoreInATransaction()
		{
			string strXml = ExportSample();
			CollidingConnection oTarget = new CollidingConnection(Path.Combine(m_strFolder, "target.db"));
			m_oConnections.Add(oTarget);
			oTarget.Open();
			oTarget.Execute(Program.Tables, false);
			oTarget.InTransaction.Clear();

			oTarget.ImportXml(strXml, false, null, null);

			Assert.NotEmpty(oTarget.InTransaction);
			Assert.DoesNotContain(false, oTarget.InTransaction);
			Assert.False(oTarget.IsInTransaction());
			Assert.Equal(new[] { "1|O'Brien|2024-03-05 14:30:00|NULL" }, Rows(oTarget, "SELECT * FROM Batch"));
		}

		/// <summary>A file whose tables have primary keys in the schema.</summary>
		private string KeyedFile(DataTable oSingle, DataTable oComposite)
		{
			DataSet oDataSet = new DataSet("Keyed");
			oDataSet.Tables.Add(oSingle);
			oDataSet.Tables.Add(oComposite);
			string strXml = Path.Combine(m_strFolder, "keyed.xml");
			oDataSet.WriteXml(strXml, XmlWriteMode.WriteSchema);
			return strXml;
		}

		private static DataTable Table(string strName, params string[] astrKey)
		{
			DataTable oTable = new DataTable(strName);
			foreach (string strKey in astrKey)
				oTable.Columns.Add(strKey, typeof(long));
			oTable.Columns.Add("V", typeof(string));
			DataColumn[] aoKey = new DataColumn[astrKey.Length];
			for (int i = 0; i < astrKey.Length; i++)
				aoKey[i] = oTable.Columns[i];
			oTable.PrimaryKey = aoKey;
			return oTable;
		}

		private SqliteDorvolinConnection KeyedTarget()
		{
			SqliteDorvolinConnection oTarget = Database("target.db",
				"CREATE TABLE S (A INTEGER PRIMARY KEY, V TEXT); CREATE TABLE C (A INTEGER, B INTEGER, V TEXT, PRIMARY KEY (A, B));");
			oTarget.Execute("INSERT INTO S VALUES (@p0, @p1)", 1, "old");
			oTarget.Execute("INSERT INTO S VALUES (@p0, @p1)", 2, "old");
			oTarget.Execute("INSERT INTO C VALUES (@p0, @p1, @p2)", 1, 1, "old");
			oTarget.Execute("INSERT INTO C VALUES (@p0, @p1, @p2)", 1, 2, "old");
			oTarget.Execute("INSERT INTO C VALUES (@p0, @p1, @p2)", 2, 2, "keep");
			return oTarget;
		}

		[Fact]
		public void OverwriteOfKeyedTableWithNoRows_DeletesItsRows()
		{
			DataTable oComposite = Table("C", "A", "B");
			string strXml = KeyedFile(Table("S", "A"), oComposite);
			SqliteDorvolinConnection oTarget = KeyedTarget();

			oTarget.ImportXml(strXml, true, new DorvolinColumnValues(), null);

			Assert.Empty(Rows(oTarget, "SELECT * FROM S"));
		}

		[Fact]
		public void OverwriteWithKeyOfSeveralColumns_DeletesEachRowByItsKey()
		{
			DataTable oSingle = Table("S", "A");
			oSingle.Rows.Add(1L, "new");
			DataTable oComposite = Table("C", "A", "B");
			oComposite.Rows.Add(1L, 1L, "new");
			oComposite.Rows.Add(1L, 2L, "new");
			string strXml = KeyedFile(oSingle, oComposite);
			SqliteDorvolinConnection oTarget = KeyedTarget();

			oTarget.ImportXml(strXml, true, new DorvolinColumnValues(), null);

			Assert.Equal(new[] { "1|new", "2|old" }, Rows(oTarget, "SELECT * FROM S ORDER BY A"));
			Assert.Equal(new[] { "1|1|new", "1|2|new", "2|2|keep" }, Rows(oTarget, "SELECT * FROM C ORDER BY A, B"));
		}

		/// <summary>Dumps table names of SQLite's catalog through the base SchemaGetter.</summary>
		private class SqliteSchemaGetter : SchemaGetter
		{
			public SqliteSchemaGetter(IDorvolinConnection oConnection) : base(oConnection)
			{
			}

			protected override string SqlSelectTables
			{
				get { return "SELECT name AS TABLE_NAME FROM sqlite_master WHERE type = 'table' ORDER BY name"; }
			}
		}

		[Fact]
		public void SchemaDump_OpensAndClosesAClosedConnection()
		{
			SqliteDorvolinConnection oDatabase = Database("schema.db", Program.Tables);
			oDatabase.Close();

			string[] astrSchema = new SqliteSchemaGetter(oDatabase).GetSchema();

			Assert.False(oDatabase.IsOpen());
			Assert.Equal(new[] { "*** Tables ***", "", "TABLE_NAME: Batch", "", "TABLE_NAME: Document", "" },
				new List<string>(astrSchema).GetRange(2, 6));
			Assert.Equal(8, astrSchema.Length);
		}
	}
}
