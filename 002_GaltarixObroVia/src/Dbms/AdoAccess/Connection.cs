using System;
using System.Data.OleDb;
using Galtarix.IObroVia;

namespace Galtarix.ObroVia.Dbms.AdoAccess
{
    /// <summary>
    /// This is a wrapper around the OLE DB provider's Connection object.
    /// </summary>
    internal class Connection : DorvolinConnection
    {
        const string cm_strProvider = "Provider=Microsoft.Jet.OLEDB.4.0;";
        const string cm_strDataSource = "Data Source=";
        const string cm_strExclusive = ";Mode=Share Deny Read|Share Deny Write";
        const string cm_strReadOnly = ";Mode=Read";
        const string cm_strDisableResourcePooling = ";OLE DB SERVICES= -2";

        const string cm_strBeginTransaction    = "BEGIN TRANSACTION";
        const string cm_strCommitTransaction   = "COMMIT TRANSACTION"; 
        const string cm_strRollbackTransaction = "ROLLBACK TRANSACTION"; 

        private string m_strFile;
        private string m_strPassword;
        private bool m_bIsInTransaction;
        private IDorvolinConnection m_oDaoConnection;
        private bool m_bAlreadyDisposed = false;

        #region Constructors

        /// <summary>
        /// Constructor
        /// </summary>
        public Connection()
        {
            m_oConnection = new OleDbConnection();
        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="strDbFile">Path to DB file for use on connection calls</param>
        public Connection(string strDbFile)
        {
            m_oConnection = new OleDbConnection();
            Init(strDbFile, false, false, "");
        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="strDbFile">Path to DB file for use on connection calls</param>
        /// <param name="strPwd">password</param>
        public Connection(string strDbFile, string strPwd)
        {
            m_oConnection = new OleDbConnection();
            Init(strDbFile, false, false, strPwd);
        }

        #endregion
        
        #region DorvolinConnection Implementation

        /// <summary>
        /// Initializes the connection, requires to be open
        /// </summary>
        /// <param name="strDbPath">the database to attach to</param>
        /// <param name="bExclusive">the attachment exclusiveness</param>
        /// <param name="bReadOnly">readonly connection</param>
        /// <param name="strPwd">connection password</param>
        public override void Init(string strDbPath, bool bExclusive, bool bReadOnly, string strPwd)
        {
            try
            {
                m_strFile = strDbPath;
                m_strPassword = strPwd;

                string strConnectString =
                    cm_strProvider +
                    cm_strDataSource + m_strFile +
                    cm_strDisableResourcePooling;

                if(bExclusive)
                {
                    strConnectString += cm_strExclusive;
                }

                if(bReadOnly)
                {
                    strConnectString += bExclusive ? "|Read" : cm_strReadOnly;
                }

                if(m_strPassword.Length > 0)
                {
                    strConnectString += ";Jet OLEDB:Database Password=" + m_strPassword;
                }
                m_oConnection.ConnectionString = strConnectString;
            }
            catch(Exception exc)
            {
                ObroViaException.Raise( ObroViaErrorEnum.E_SQLSERVER_INIT_FAILED, exc );
            }
        }

        /// <summary>
        /// File Name
        /// </summary>
        public override string Name
        {
            get
            {
                return m_strFile;
            }
        }

        /// <summary>
        /// Database Version
        /// </summary>
        public override DorvolinVersionEnum Version
        {
            get
            {
                return DorvolinVersionEnum.DORVOLIN_VERSION_Access2000;
            }
        }

        /// <summary>
        /// Database Edition
        /// </summary>
        public override DorvolinEditionEnum Edition
        {
            get
            {
                return DorvolinEditionEnum.DORVOLIN_EDITION_Standard;
            }
        }

        /// <summary>
        /// Provider or connection name
        /// </summary>
        public override DorvolinConnectionTypeEnum ConnectionType
        {
            get
            {
                return Dbms.AdoAccess.ConnectionType.DORVOLIN_CONNECTION_ADO_Access;
            }
        }

        /// <summary>
        /// Database connection string for this database connection
        /// </summary>
        public override string ConnectionString
        {
            get
            {
                return m_oConnection.ConnectionString;
            }
        }

        /// <summary>
        /// Transaction commit retry is not supported; always false.
        /// </summary>
        public override bool TransactionCacheRetryEnabled
        {
            get
            {
                return false;
            }
            set 
            {
                // Do nothing
            }
        }
        
        /// <summary>
        /// Returns a Formatter
        /// </summary>
        public override IDorvolinSQLFormatterHelper FormatterHelper
        {
            get 
            {
                return new FormatterHelper();
            }
        }

        /// <summary>
        /// Open the connection.
        /// </summary>
        /// <exception cref="ObroViaException">when an error occurs</exception>
        public override void Open()
        {
            try
            {
                if(m_oConnection.State == System.Data.ConnectionState.Closed)
                {
                    m_oConnection.Open();
                }
            }
            catch(Exception exc)
            {
                ObroViaException.Raise( ObroViaErrorEnum.E_DB_OPEN_FAILED, exc );
            }
        }

        /// <summary>
        /// Creating the database is not done by this connection.
        /// </summary>
        public override void Create()
        {
        }

        /// <summary>
        /// Release the free objects from the pool, pull off the "Open" label from the connection,
        /// but keep the .NET object around
        /// </summary>
        public override void Close()
        {
            try
            {
                if ( m_oConnection.State != System.Data.ConnectionState.Closed )
                {
                    m_oConnection.Close();
                }
                System.Data.OleDb.OleDbConnection.ReleaseObjectPool();
                System.GC.Collect();
            }
            catch(Exception exc)
            {
                ObroViaException.Raise( ObroViaErrorEnum.E_DB_CLOSE_FAILED, exc );
            }
        }

        /// <summary>
        /// Returns true if is connected
        /// </summary>
        /// <returns>A Boolean.</returns>
        public override bool IsOpen()
        {
            return m_oConnection.State == System.Data.ConnectionState.Open;
        }

        /// <summary>
        /// Start a database transaction.
        /// </summary>
        /// <exception cref="ObroViaException">when an error occurs</exception>
        public override void BeginTransaction()
        {
            if(m_bIsInTransaction)
            {
                ObroViaException.Raise( ObroViaErrorEnum.E_DB_NO_NESTED_TRANSACTIONS );
            }

            m_bIsInTransaction = true;

            try
            {
                Execute(cm_strBeginTransaction, false);
            }
            catch(Exception exc)
            {
                m_bIsInTransaction = false;
                ObroViaException.Raise( ObroViaErrorEnum.E_DB_TRANSACTION_BEGIN_FAILED, exc );
            }
        }

        /// <summary>
        /// Commit a database transaction previously started by BeginTransaction
        /// </summary>
        /// <exception cref="ObroViaException">when an error occurs</exception>
        public override void CommitTransaction()
        {
            if(!m_bIsInTransaction)
            {
                ObroViaException.Raise( ObroViaErrorEnum.E_DB_NO_TRANSACTION );
            }
            
            try
            {
                Execute(cm_strCommitTransaction, false);
                m_bIsInTransaction = false;
            }
            catch(Exception exc)
            {
                ObroViaException.Raise( ObroViaErrorEnum.E_DB_TRANSACTION_COMMIT_FAILED, exc );
            }
        }

        /// <summary>
        /// Rollback a database transaction previously started by <c>BeginTransaction</c>.
        /// </summary>
        /// <exception cref="ObroViaException">when an error occurs</exception>
        public override void RollbackTransaction()
        {
            if(!m_bIsInTransaction)
            {
                ObroViaException.Raise( ObroViaErrorEnum.E_DB_NO_TRANSACTION );
            }

            try
            {
                Execute(cm_strRollbackTransaction, false);
            }
            catch(Exception exc)
            {
                ObroViaException.Raise( ObroViaErrorEnum.E_DB_TRANSACTION_ROLLBACK_FAILED, exc );
            }
            finally
            {
                m_bIsInTransaction = false;
            }
        }

        /// <summary>
        /// This method is no more supported. It is a signal that the connection object doesn't handle transaction caching anymore.
        /// </summary>
        public override void FlushTransactionCache()
        {

        }

        /// <summary>
        /// Execute a SQL statement, input or update.
        /// </summary>
        /// <remarks>
        /// Execute executes the sql statement and if it is an update statement (insert, update, or delete) it 
        /// returns the number of rows affected.  The format for this sql statement is as follows...
        /// &lt;verb&gt; &lt;statement&gt;  e.g. insert into categories1 values (1, 'cat1', 'dog', 'cat');
        /// </remarks>
        /// <param name="strSQL">The string containing the sql command.</param>
        /// <param name="bWantReturn">Not used.</param>
        /// <returns>the number of records affected by the execute</returns>
        /// <exception cref="ObroViaException">when an error occurs</exception>
        public override int Execute(string strSQL, bool bWantReturn)
        {
            OleDbCommand oCommand = null;

            try
            {
                OleDbConnection oConn = (OleDbConnection)m_oConnection;
                oCommand = new OleDbCommand(strSQL, oConn);
                return oCommand.ExecuteNonQuery();
            }
            catch(Exception exc)
            {
                ObroViaException.Raise( ObroViaErrorEnum.E_SQL_EXEC_FAILED, exc );
            }
            finally
            {
                if(null != oCommand)
                    oCommand.Dispose();
            }
            return 0;
        }
        
        /// <summary>
        /// Execute stored procedure.
        /// </summary>
        /// <remarks>
        /// ExecuteStoredProc executes the stored procedure and returns the number of rows affected.
        /// </remarks>
        /// <param name="strName">The name of the stored procedure to execute.</param>
        /// <param name="oParameterList">The parameter list to the stored procedure.</param>
        /// <param name="bWantReturn">Not used.</param>
        /// <param name="bExplicitLocking">Not used.</param>
        /// <returns>the number of records affected by the execute</returns>
        public override int ExecuteStoredProc(string strName, IDorvolinParameterList oParameterList, bool bWantReturn,
            bool bExplicitLocking)
        {
            OleDbCommand oCommand = null;

            try
            {
                OleDbConnection oConn = (OleDbConnection)m_oConnection;
                oCommand = new OleDbCommand( strName, oConn);
                oCommand.CommandType = System.Data.CommandType.StoredProcedure;

                IDorvolinParameter oParam = null;
                for(int i = 0; i < oParameterList.Count; i++)
                {
                    oParam = oParameterList[i];
                    object objVal = SqlFormatter.FormatParameter( oParam );
                    oCommand.Parameters.AddWithValue(oParam.Name, objVal);
                }


                return oCommand.ExecuteNonQuery();
            }
            catch(Exception exc)
            {
                ObroViaException.Raise( ObroViaErrorEnum.E_STORED_PROC_EXEC_FAILED, exc );
            }
            finally
            {
                if(null != oCommand)
                    oCommand.Dispose();
            }
            return 0;
        }

        /// <summary>
        /// Changes a database password. Not supported by this connection.
        /// </summary>
        /// <param name="strUserID">The user identification to modify username and password</param>
        /// <param name="strOld">the previous administrator's password</param>
        /// <param name="strNew">the new administrator's password</param>
        public override void ChangePassword(string strUserID, string strOld, string strNew)
        {
                
        }

        /// <summary>
        /// this method returns true if connection is in a transaction
        /// </summary>
        /// <remarks>If it is in a transaction, then do not attempt to flush buffers</remarks>
        /// <returns>A Boolean.</returns>
        public override bool IsInTransaction()
        {
            return m_bIsInTransaction;
        }

        /// <summary>
        /// Allows this class to handle its own resources
        /// </summary>
        /// <param name="bIsDisposing">pass true</param>
        protected override void Dispose(bool bIsDisposing)
        {
            if(!m_bAlreadyDisposed)
            {
                try
                {
                    if(bIsDisposing && null != m_oConnection)
                        m_oConnection.Dispose();
                }
                finally
                {
                    base.Dispose( bIsDisposing );
                }
                m_bAlreadyDisposed = true;
            }
        }
       
        #endregion
        
        #region Unsupported Methods

        /// <summary>
        /// This method resubmits transaction cache to the database. This method is more specific for AcDB than for Oracle.
        /// </summary>
        public override void ResubmitTransactionCache()
        {
            ObroViaException.Raise( ObroViaErrorEnum.E_NOT_IMPLEMENTED );
        }

        /// <summary>
        /// Initializes transaction cache. This method is more specific for AcDB than for Oracle.
        /// </summary>
        /// <exception cref="ObroViaException"></exception>
        public override void InitTransactionCache()
        {
            ObroViaException.Raise( ObroViaErrorEnum.E_NOT_IMPLEMENTED );
        }

        /// <summary>
        /// Sets connection. This method is more specific for AcDB than for Oracle.
        /// </summary>
        /// <param name="oConnection">ADODB connection object </param>
        public override void SetConnection(object oConnection)
        {
            ObroViaException.Raise( ObroViaErrorEnum.E_NOT_IMPLEMENTED );
        }

        /// <summary>
        /// Returns a datareader from a sql or named query
        /// </summary>
        /// <param name="strSQL">the sql or name of the stored query</param>
        /// <returns>an initialized dataReader</returns>
        public override IDorvolinDataReader GetDataReader(string strSQL)
        {
            OleDbCommand oCommand = null;
            OleDbDataReader dataReader = null;
            try
            {
                oCommand = GetDbCommand(strSQL, System.Data.CommandType.Text);
                dataReader = oCommand.ExecuteReader();
                return new DorvolinDataReader(dataReader);
            }
            catch(Exception exc)
            {
                if(null != dataReader)
                    dataReader.Close();
                ObroViaException.Raise(ObroViaErrorEnum.E_GET_DATAREADER_FAILED, exc, oCommand);
                throw;
            }
        }

        /// <summary>
        /// Returns a datareader from a stored procedure object with the supplied parameters
        /// </summary>
        /// <param name="strName">the name of the procedure</param>
        /// <param name="oParameterList">the parameters for the procedure</param>
        /// <param name="bExplicitLocking">needs explicit locking</param>
        /// <returns>an initialized dataReader</returns>
        public override IDorvolinDataReader GetDataReaderFromStoredPro(string strName, IDorvolinParameterList oParameterList, bool bExplicitLocking)
        {
            ObroViaException.Raise( ObroViaErrorEnum.E_NOT_IMPLEMENTED );
            return null;
        }
        
        /// <summary>
        /// Returns a datareader from a function with the supplied parameters
        /// </summary>
        /// <param name="strName">the name of the Function</param>
        /// <param name="oParameterList">the parameters for the Function</param>
        /// <returns>an initialized dataReader</returns>
        public override IDorvolinDataReader GetDataReaderFromFunction(string strName, IDorvolinParameterList oParameterList)
        {
            ObroViaException.Raise( ObroViaErrorEnum.E_NOT_IMPLEMENTED );
            return null;
        }
        
        /// <summary>
        /// Returns if the class supports blobs. Check this prior to attempting blob activity.
        /// </summary>
        /// <returns>true when the class can support read operations on blobs</returns>
        public override bool SupportsBlobs()
        {
            ObroViaException.Raise( ObroViaErrorEnum.E_NOT_IMPLEMENTED );
            return false;
        }

        /// <summary>
        /// Returns a set of blobs as defined by the passed parameters
        /// </summary>
        /// <param name="strTable">table name</param>
        /// <param name="strParentIDField">name of the parent id field</param>
        /// <param name="nParentID">parent id of the blobs</param>
        /// <param name="strIDField">field name of the id field</param>
        /// <param name="nID">id of the record</param>
        /// <param name="strMiscField">additional field name</param>
        /// <param name="strBlobField">field name of the blob field</param>
        /// <returns>a blob reader object</returns>
        public override IDorvolinBlobReader GetBlobs(string strTable, string strParentIDField, int nParentID, string strIDField, int nID, string strMiscField, string strBlobField)
        {
            ObroViaException.Raise( ObroViaErrorEnum.E_NOT_IMPLEMENTED );
            return null;
        }
        
        /// <summary>
        /// Places the contents of a blob from a file into a table
        /// </summary>
        /// <param name="strFilename">file to save as the blob</param>
        /// <param name="strTable">table name</param>
        /// <param name="strParentIDField">name of the parent id field</param>
        /// <param name="nParentID">parent id of this blob</param>
        /// <param name="strIDField">field name of the id field</param>
        /// <param name="nID">id of the record to update</param>
        /// <param name="strBlobField">field name of the field being put</param>
        public override void PutBlob(string strFilename, string strTable, string strParentIDField, int nParentID, string strIDField, int nID, string strBlobField)
        {
            ObroViaException.Raise( ObroViaErrorEnum.E_NOT_IMPLEMENTED );
        }

        /// <summary>
        /// Check the consistency of a database.  Used to help diagnose database corruption
        /// </summary>
        /// <returns>an array of tables/indexes that are inconsistent</returns>
        public override string[] Check()
        {
            ObroViaException.Raise( ObroViaErrorEnum.E_NOT_IMPLEMENTED );
            return null;
        }

        /// <summary>
        /// Reset the database.  Used when the Check identifies some index issues
        /// </summary>
        public override void Repair()
        {
            ObroViaException.Raise( ObroViaErrorEnum.E_NOT_IMPLEMENTED );
        }

        /// <summary>
        /// Compact the database. Used to collapse the space in a database
        /// </summary>
        public override void Compact()
        {
            ObroViaException.Raise( ObroViaErrorEnum.E_NOT_IMPLEMENTED );
        }

        /// <summary>
        /// Get the schema of the database.
        /// The design here is that the instance of this connection will be preconnected
        /// to a specific database. GetSchema will then interrogate what exists in
        /// the database and return a string array of the tables that exist
        /// </summary>
        /// <returns>an array of table names</returns>
        public override string[] GetSchema()
        {
            ObroViaException.Raise( ObroViaErrorEnum.E_NOT_IMPLEMENTED );
            return null;
        }

        /// <summary>
        /// Delete the attached database. Database must not be open
        /// </summary>
        public override void DeleteDatabase()
        {
            ObroViaException.Raise( ObroViaErrorEnum.E_NOT_IMPLEMENTED );
        }

        public IDorvolinConnection DaoConnection
        {
            get 
            {
                return m_oDaoConnection;
            }
            set 
            {
                m_oDaoConnection = value;
            }
        }
        #endregion


        protected OleDbCommand GetDbCommand(string strCommandText, System.Data.CommandType eCommandType)
        {
            OleDbConnection oConn = (OleDbConnection)m_oConnection;
            OleDbCommand oCommand = new OleDbCommand(strCommandText, oConn);
            oCommand.CommandType = eCommandType;

            return oCommand;
        }
        
    }
}
