using System;
using System.Collections;

namespace Galtarix.IObroVia
{
	/// <summary>
	/// A connection to one database of one engine.
	/// </summary>
	public interface IDorvolinConnection : IDisposable
	{
		void Init(string strDbPath, bool bExclusive, bool bReadOnly, string strPwd);
		string Name { get; }
		DorvolinVersionEnum Version { get; }
		DorvolinEditionEnum Edition { get; }
		DorvolinConnectionTypeEnum ConnectionType { get; }
		string ConnectionString { get; }
		bool TransactionCacheRetryEnabled { get; set; }
		IDorvolinSQLFormatterHelper FormatterHelper { get; }

		void Open();
		void Create();
		void Close();
		bool IsOpen();

		void BeginTransaction();
		void CommitTransaction();
		void RollbackTransaction();
		bool IsInTransaction();
		void FlushTransactionCache();
		void ResubmitTransactionCache();
		void InitTransactionCache();
		void SetConnection(object oConnection);

		int Execute(string strSQL, bool bWantReturn);
		int ExecuteStoredProc(string strName, IDorvolinParameterList oParameterList, bool bWantReturn, bool bExplicitLocking);
		void ChangePassword(string strUserID, string strOld, string strNew);

		IDorvolinDataReader GetDataReader(string strSQL);
		IDorvolinDataReader GetDataReaderFromStoredPro(string strName, IDorvolinParameterList oParameterList, bool bExplicitLocking);
		IDorvolinDataReader GetDataReaderFromFunction(string strName, IDorvolinParameterList oParameterList);

		bool SupportsBlobs();
		IDorvolinBlobReader GetBlobs(string strTable, string strParentIDField, int nParentID, string strIDField, int nID, string strMiscField, string strBlobField);
		void PutBlob(string strFilename, string strTable, string strParentIDField, int nParentID, string strIDField, int nID, string strBlobField);

		string[] Check();
		void Repair();
		void Compact();
		string[] GetSchema();
		void DeleteDatabase();

		/// <summary>Export the chosen tables to an XML file with its schema.</summary>
		void ExportXml(string strFileName, string strRootElementName, IDorvolinExportTables oExportTables,
			IDorvolinColumnValues oColumnValues);

		/// <summary>Import an XML file written by ExportXml into this database.</summary>
		void ImportXml(string strFileName, bool bOverwrite, IDorvolinColumnValues oColumnValues,
			IDorvolinTableConstraints oTableConstraints);
	}

	/// <summary>
	/// Forward-only reader, on its first row when made.
	/// </summary>
	public interface IDorvolinDataReader
	{
		object GetFieldValue(string strFieldName);
		object GetFieldValue(int nField);
		bool MoveNextRow();
		bool IsEOF();
		int GetFieldCount();
		string GetFieldName(int nField);
		void CloseReader();
		ObroViaDataTypeEnum GetFieldDataType(int nField);
	}

	/// <summary>
	/// Reader of blob fields (no engine of this library supports blobs).
	/// </summary>
	public interface IDorvolinBlobReader
	{
	}

	public interface IDorvolinParameter
	{
		string Name { get; }
		object Value { get; }
		ObroViaDataTypeEnum DataType { get; }
	}

	public interface IDorvolinParameterList
	{
		int Count { get; }
		IDorvolinParameter this[int nIndex] { get; }
	}

	/// <summary>
	/// Engine-specific forms of SQL literals.
	/// </summary>
	public interface IDorvolinSQLFormatterHelper
	{
		string DateFormat(string strDate);
		string ReplaceSingleQuotes(string strValue);
		string StringFormat(string strValue);
		string BooleanFormat(bool bValue);
		string FormatColumnName(string strColumnName);
	}

	public interface IDorvolinExportTable
	{
		string TableName { get; }
		string Columns { get; }
		string OrderByColumns { get; }
	}

	public interface IDorvolinExportTables
	{
		void AddTable(string strTable, string strColumns);
		void AddTable(string strTable, string strColumns, string strOrderByColumns);
		void InsertTable(int nIndex, string strTable, string strColumns);
		void InsertTable(int nIndex, string strTable, string strColumns, string strOrderByColumns);
		void AddWhereCondition(string strWhereCondition);
		string FormatExportStatement(IDorvolinExportTable oExportTable);
	}

	/// <summary>
	/// Values given to columns on export and import: a value for every row of a column, or the
	/// translation of one value of a column (lookup value).
	/// </summary>
	public interface IDorvolinColumnValues
	{
		void AddColumnValue(string strTable, string strColumn, object oValue);
		void AddLookupValue(string strTable, string strColumn, object oLookupValue, object oValue);
		string Format(string strTable, string strColumn, object oValue, IDorvolinSQLFormatterHelper oFormatterHelper);
	}

	public interface IDorvolinTableConstraint
	{
		string TableName { get; set; }
		ICollection Columns { get; }
		void AddColumn(string strColumnName);
		bool HasColumn(string strColumnName);
		void AddPrimaryKeyColumn(string strPrimaryKeyColumnName);
		string[] GetPrimaryKeyColumns();
	}

	public interface IDorvolinTableConstraints
	{
		int Count { get; }
		void AddTableConstraint(IDorvolinTableConstraint oTableConstraint);
	}

	public interface ISchemaGetter
	{
		string[] GetSchema();
	}

	/// <summary>
	/// Settings of the database library.
	/// </summary>
	public interface IDorvolinConfig
	{
		int CommandTimeout { get; }
		bool IsAscentCaptureInstance { get; }
		string SqlServer { get; }
		string SqlServerInstance { get; }
		string SqlDatabase { get; }
		string DatabaseName { get; }
		string SqlUserID { get; }
		string SqlPassword { get; set; }
		string SqlServerBackupFile { get; set; }
	}

	/// <summary>
	/// The SQL Server ACSystem database.
	/// </summary>
	public interface IAcSystemWorkspace
	{
		IDorvolinConnection CreateDatabase();
		IDorvolinConnection CreateDatabase(IDorvolinConfig oConfig);
		IDorvolinConnection CreateConnection();
		IDorvolinConnection CreateConnection(IDorvolinConfig oConfig);
		IDorvolinConnection ConnectWithConfig(IDorvolinConfig oConfig);
		IDorvolinConnection OpenOldDatabase(IDorvolinConfig oConfig, string strACSystem);
		IDorvolinConnection OpenOldMsdeBatchCat(string strMsdeFile);
		void Backup();
		IDorvolinConnection OpenForUpgrade();
	}
}
