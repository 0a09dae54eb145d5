using System;
using System.Globalization;
using System.IO;
using Galtarix.IObroVia;
using Galtarix.ObroVia;

namespace ObroViaExample
{
	/// <summary>
	/// Exports batch 1 (tables Batch and Document) of a SQLite database to XML and imports it into an
	/// empty database as batch 7, with one value translated and one column set after the insert.
	/// Usage: ObroViaExample.exe [folder]   (default: a new temporary folder)
	/// </summary>
	public static class Program
	{
		public const string Tables =
			"CREATE TABLE Batch (BatchID INTEGER PRIMARY KEY, Name TEXT, Created DATETIME, Priority INTEGER);" +
			"CREATE TABLE Document (DocID INTEGER PRIMARY KEY, BatchID INTEGER, Title TEXT, Scanned DATETIME);";

		public static int Main(string[] astrArgs)
		{
			string strFolder = astrArgs.Length > 0 ? astrArgs[0]
				: Path.Combine(Path.GetTempPath(), "ObroViaExample-" + Guid.NewGuid().ToString("N"));
			Directory.CreateDirectory(strFolder);
			string strSource = Path.Combine(strFolder, "source.db");
			string strTarget = Path.Combine(strFolder, "target.db");
			string strXml = Path.Combine(strFolder, "export.xml");
			File.Delete(strSource);
			File.Delete(strTarget);

			using (SqliteDorvolinConnection oSource = new SqliteDorvolinConnection(strSource))
			{
				oSource.Open();
				oSource.Execute(Tables, false);
				oSource.Execute("INSERT INTO Batch VALUES (@p0, @p1, @p2, @p3)", 1, "O'Brien's invoices", new DateTime(2024, 3, 5, 14, 30, 0), null);
				oSource.Execute("INSERT INTO Batch VALUES (@p0, @p1, @p2, @p3)", 2, "Other batch", new DateTime(2024, 3, 6, 9, 0, 0), 5);
				oSource.Execute("INSERT INTO Document VALUES (@p0, @p1, @p2, @p3)", 10, 1, "Invoice 'A'", new DateTime(2024, 3, 5, 14, 31, 0));
				oSource.Execute("INSERT INTO Document VALUES (@p0, @p1, @p2, @p3)", 11, 1, "Invoice B", null);
				oSource.Execute("INSERT INTO Document VALUES (@p0, @p1, @p2, @p3)", 20, 2, "Other", null);

				DorvolinExportTables oTables = new DorvolinExportTables();
				oTables.AddTable("Batch", "BatchID, Name, Created, Priority", "BatchID");
				oTables.AddTable("Document", "DocID, BatchID, Title, Scanned", "DocID");
				oTables.AddWhereCondition("BatchID = 1");
				oSource.ExportXml(strXml, "BatchExport", oTables, new DorvolinColumnValues());
				oSource.Close();
			}
			Console.WriteLine("Exported batch 1 to " + strXml);

			using (SqliteDorvolinConnection oTarget = new SqliteDorvolinConnection(strTarget))
			{
				oTarget.Open();
				oTarget.Execute(Tables, false);

				// Import as batch 7; document 10 becomes document 110; titles set after the insert
				DorvolinColumnValues oValues = new DorvolinColumnValues();
				oValues.AddColumnValue("Batch", "BatchID", 7);
				oValues.AddColumnValue("Document", "BatchID", 7);
				oValues.AddLookupValue("Document", "DocID", 10, 110);
				DorvolinTableConstraint oConstraint = new DorvolinTableConstraint();
				oConstraint.TableName = "Document";
				oConstraint.AddColumn("Title");
				oConstraint.AddPrimaryKeyColumn("DocID");
				DorvolinTableConstraints oConstraints = new DorvolinTableConstraints();
				oConstraints.AddTableConstraint(oConstraint);

				oTarget.ImportXml(strXml, true, oValues, oConstraints);
				Console.WriteLine("Imported into " + strTarget);
				Print(oTarget, "SELECT BatchID, Name, Created, Priority FROM Batch ORDER BY BatchID");
				Print(oTarget, "SELECT DocID, BatchID, Title, Scanned FROM Document ORDER BY DocID");
				oTarget.Close();
			}
			return 0;
		}

		private static void Print(IDorvolinConnection oConnection, string strSQL)
		{
			IDorvolinDataReader oReader = oConnection.GetDataReader(strSQL);
			for (; !oReader.IsEOF(); oReader.MoveNextRow())
			{
				string[] astrFields = new string[oReader.GetFieldCount()];
				for (int i = 0; i < astrFields.Length; i++)
				{
					object oValue = oReader.GetFieldValue(i);
					astrFields[i] = oReader.GetFieldName(i) + "=" + (oValue is DBNull ? "NULL"
						: oValue is DateTime ? ((DateTime)oValue).ToString("yyyy-MM-dd HH:mm:ss")
						: Convert.ToString(oValue, CultureInfo.InvariantCulture));
				}
				Console.WriteLine("  " + string.Join("  ", astrFields));
			}
			oReader.CloseReader();
		}
	}
}
