using System;
using System.Data.Common;
using Galtarix.IObroVia;

namespace Galtarix.ObroVia
{
	/// <summary>
	/// Base of the engines' connections: an ADO.NET connection (m_oConnection) and what every engine
	/// shares (export and import of XML). An engine overrides what it supports; the rest raise
	/// E_NOT_IMPLEMENTED.
	/// </summary>
	public abstract class DorvolinConnection : IDorvolinConnection
	{
		protected DbConnection m_oConnection;
		private bool m_bTransactionCacheRetryEnabled;

		public abstract string Name { get; }
		public abstract string ConnectionString { get; }
		public abstract IDorvolinSQLFormatterHelper FormatterHelper { get; }
		public abstract void Open();
		public abstract void Close();
		public abstract bool IsOpen();
		public abstract void BeginTransaction();
		public abstract void CommitTransaction();
		public abstract void RollbackTransaction();
		public abstract bool IsInTransaction();
		public abstract int Execute(string strSQL, bool bWantReturn);
		public abstract IDorvolinDataReader GetDataReader(string strSQL);

		/// <summary>Formats values for this connection's engine.</summary>
		internal DorvolinSQLFormatter SqlFormatter
		{
			get { return new DorvolinSQLFormatter(FormatterHelper); }
		}

		public void ExportXml(string strFileName, string strRootElementName, IDorvolinExportTables oExportTables,
			IDorvolinColumnValues oColumnValues)
		{
			DorvolinImportExportXml.ExportXml(this, strFileName, strRootElementName, oExportTables, oColumnValues);
		}

		public void ImportXml(string strFileName, bool bOverwrite, IDorvolinColumnValues oColumnValues,
			IDorvolinTableConstraints oTableConstraints)
		{
			DorvolinImportExportXml.ImportXml(this, strFileName, bOverwrite, oColumnValues, oTableConstraints);
		}

		public virtual DorvolinVersionEnum Version
		{
			get { return DorvolinVersionEnum.DORVOLIN_VERSION_Unknown; }
		}

		public virtual DorvolinEditionEnum Edition
		{
			get { return DorvolinEditionEnum.DORVOLIN_EDITION_Standard; }
		}

		public virtual DorvolinConnectionTypeEnum ConnectionType
		{
			get { return DorvolinConnectionTypeEnum.DORVOLIN_CONNECTION_Other; }
		}

		public virtual bool TransactionCacheRetryEnabled
		{
			get { return m_bTransactionCacheRetryEnabled; }
			set { m_bTransactionCacheRetryEnabled = value; }
		}

		public virtual void Init(string strDbPath, bool bExclusive, bool bReadOnly, string strPwd)
		{
			ObroViaException.Raise(ObroViaErrorEnum.E_NOT_IMPLEMENTED);
		}

		public virtual void Create()
		{
			ObroViaException.Raise(ObroViaErrorEnum.E_NOT_IMPLEMENTED);
		}

		public virtual void FlushTransactionCache()
		{
			ObroViaException.Raise(ObroViaErrorEnum.E_NOT_IMPLEMENTED);
		}

		public virtual void ResubmitTransactionCache()
		{
			ObroViaException.Raise(ObroViaErrorEnum.E_NOT_IMPLEMENTED);
		}

		public virtual void InitTransactionCache()
		{
			ObroViaException.Raise(ObroViaErrorEnum.E_NOT_IMPLEMENTED);
		}

		public virtual void SetConnection(object oConnection)
		{
			ObroViaException.Raise(ObroViaErrorEnum.E_NOT_IMPLEMENTED);
		}

		public virtual int ExecuteStoredProc(string strName, IDorvolinParameterList oParameterList, bool bWantReturn,
			bool bExplicitLocking)
		{
			ObroViaException.Raise(ObroViaErrorEnum.E_NOT_IMPLEMENTED);
			return 0;
		}

		public virtual void ChangePassword(string strUserID, string strOld, string strNew)
		{
			ObroViaException.Raise(ObroViaErrorEnum.E_NOT_IMPLEMENTED);
		}

		public virtual IDorvolinDataReader GetDataReaderFromStoredPro(string strName, IDorvolinParameterList oParameterList,
			bool bExplicitLocking)
		{
			ObroViaException.Raise(ObroViaErrorEnum.E_NOT_IMPLEMENTED);
			return null;
		}

		public virtual IDorvolinDataReader GetDataReaderFromFunction(string strName, IDorvolinParameterList oParameterList)
		{
			ObroViaException.Raise(ObroViaErrorEnum.E_NOT_IMPLEMENTED);
			return null;
		}

		public virtual bool SupportsBlobs()
		{
			return false;
		}

		public virtual IDorvolinBlobReader GetBlobs(string strTable, string strParentIDField, int nParentID, string strIDField,
			int nID, string strMiscField, string strBlobField)
		{
			ObroViaException.Raise(ObroViaErrorEnum.E_NOT_IMPLEMENTED);
			return null;
		}

		public virtual void PutBlob(string strFilename, string strTable, string strParentIDField, int nParentID,
			string strIDField, int nID, string strBlobField)
		{
			ObroViaException.Raise(ObroViaErrorEnum.E_NOT_IMPLEMENTED);
		}

		public virtual string[] Check()
		{
			ObroViaException.Raise(ObroViaErrorEnum.E_NOT_IMPLEMENTED);
			return null;
		}

		public virtual void Repair()
		{
			ObroViaException.Raise(ObroViaErrorEnum.E_NOT_IMPLEMENTED);
		}

		public virtual void Compact()
		{
			ObroViaException.Raise(ObroViaErrorEnum.E_NOT_IMPLEMENTED);
		}

		public virtual string[] GetSchema()
		{
			ObroViaException.Raise(ObroViaErrorEnum.E_NOT_IMPLEMENTED);
			return null;
		}

		public virtual void DeleteDatabase()
		{
			ObroViaException.Raise(ObroViaErrorEnum.E_NOT_IMPLEMENTED);
		}

		public void Dispose()
		{
			Dispose(true);
			GC.SuppressFinalize(this);
		}

		protected virtual void Dispose(bool bIsDisposing)
		{
			if (bIsDisposing && null != m_oConnection)
				m_oConnection.Dispose();
		}
	}
}
