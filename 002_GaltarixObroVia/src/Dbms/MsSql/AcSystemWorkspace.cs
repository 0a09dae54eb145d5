using System;
using System.IO;
using System.Data.OleDb;
using Galtarix.IObroVia;
using Galtarix.ASBU.Configuration;

namespace Galtarix.ObroVia.Dbms.MsSql
{
	internal class AcSystemWorkspace : IAcSystemWorkspace
	{
		// Key used to open the configuration
		private const string cm_strConfigKey = "CONFIG_KEY_PLACEHOLDER";

		internal AcSystemWorkspace()
		{
		}

		public IDorvolinConnection CreateDatabase()
		{
			IDorvolinConfig oConfig = new DorvolinConfig(cm_strConfigKey);
			int iCommandTimeout = oConfig.CommandTimeout;
			Connection oConnection = new Connection(iCommandTimeout);

			SetNewPassword();

			oConnection.Create();

			return oConnection;
		}

		public IDorvolinConnection CreateDatabase(IDorvolinConfig oConfig)
		{
			// Create a connection 
			Connection oConnection = (Connection)CreateConnection(oConfig);
			
			// Create the database
			oConnection.CreateInternal(oConfig);

			return oConnection;
		}
		
		public IDorvolinConnection CreateConnection()
		{
			IDorvolinConfig oConfig = new DorvolinConfig(cm_strConfigKey);
			int iCommandTimeout = oConfig.CommandTimeout;
			ConnectionStringGenerator oCS = new ConnectionStringGenerator(oConfig);
			IDorvolinConnection oConnection = new Connection(oCS.ConnectionString, iCommandTimeout);
			
			return oConnection;
		}

		public IDorvolinConnection CreateConnection(IDorvolinConfig oConfig)
		{
			// Create a connection string for the master database			
			ConnectionStringGenerator oCS = new ConnectionStringGenerator(oConfig);
			string strConnectionString = oCS.MasterConnectionString;
			int iCommandTimeout = oConfig.CommandTimeout;
			Connection oConnection = new Connection(strConnectionString, iCommandTimeout);

			// NOTE: When deleting an Ascent instance that requires SQL password upgrade,
			//       it may be that we cannot open an upgraded database.
			//       This will be ok if we are deleting the database (i.e. ACSystem)
			//       because we only need to know the server has not been stopped
			if (oConfig.IsAscentCaptureInstance)
			{
				string astrMSDEPasswords = oConnection.OpenReTryOldPWDs();

				// If this password worked, create the new password and drop the database
				if (astrMSDEPasswords != null)
				{
					oConnection.ChangePassword(oConfig.SqlUserID, astrMSDEPasswords, DorvolinConfig.MsdePassword);
					oConfig.SqlPassword = DorvolinConfig.MsdePassword;
				}

				// Drop the database
				oConnection.Execute("IF EXISTS (SELECT name FROM master.dbo.sysdatabases WHERE name='ACSystem') DROP DATABASE ACSystem", false);
			}

			return oConnection;
		}

		public IDorvolinConnection ConnectWithConfig(IDorvolinConfig oConfig)
		{
			// Create a connection string for the master database			
			ConnectionStringGenerator oCS = new ConnectionStringGenerator(oConfig);
			IDorvolinConnection oConnection = new Connection(oCS.ConnectionString, oConfig.CommandTimeout);

			return oConnection;
		}

		public IDorvolinConnection OpenOldDatabase(IDorvolinConfig oConfig, string strACSystem)
		{
			IDorvolinConnection oConnection = OpenMaster(oConfig);
			RestoreOldBatchCat(oConnection, strACSystem);

			return oConnection;
		}

		private IDorvolinConnection OpenMaster(IDorvolinConfig oConfig)
		{
			// Create a connection string for the master database
			ConnectionStringGenerator oCS = new ConnectionStringGenerator(oConfig);
			string strConnectionString = oCS.MasterConnectionString;
			int iCommandTimeout = oConfig.CommandTimeout;
			Connection oConnection = new Connection(strConnectionString, iCommandTimeout);

			oConnection.OpenReTryOldPWDs();

			return oConnection;
		}

		public IDorvolinConnection OpenOldMsdeBatchCat(string strMsdeFile)
		{
			// Open Connection: Note we are using a WG password to open a SA-based connection
			BatchCatMth oMTH = new BatchCatMth(AscentInfo.ServerPath);

			string strSA = oMTH.SystemAdminAccount;
			string strWGPassword = oMTH.SystemAdminPassword;
			string strConnectionString =
				"Pooling=false; " +
				"server="      + oMTH.Server     + ";" +
				"User ID="     + strSA           + ";" +
				"password="    + strWGPassword   + ";";

			// Set up a connection
			IDorvolinConfig oConfig    = new DorvolinConfig(cm_strConfigKey);
			int iCommandTimeout   = oConfig.CommandTimeout;
			Connection oConnection = new Connection(strConnectionString, iCommandTimeout);
				
			// Try to use passwords to upgrade
			string strSAPassword = oConnection.OpenReTryOldPWDs();

			// An old password worked, switch to the current one
			if (strSAPassword != null)
			{
				// Yes, we can log as a product SA
				oConnection.ChangePassword(strSA, strSAPassword, strWGPassword);
			}

			RestoreOldBatchCat(oConnection, strMsdeFile);

			return oConnection;
		}


		protected void RestoreOldBatchCat(IDorvolinConnection oConnection, string strDatFile)
		{
			IDorvolinConfig oConfig = new DorvolinConfig(cm_strConfigKey);

			// Set the new database name
			string strNewDatabaseName;
			if(oConfig.SqlServerInstance != string.Empty)
				strNewDatabaseName = oConfig.SqlDatabase +"Old";
			else
				strNewDatabaseName = "BatchCatOld";

			// DPSDP
			bool bIsAscentCaptureInstance = oConfig.IsAscentCaptureInstance;
			string strRestorePath = "";
			if (bIsAscentCaptureInstance)
			{
				strRestorePath = GetDatabaseFilePath(oConnection, "ACSystem");
			}
			bool bUseBackupPath = !bIsAscentCaptureInstance;

			// Restore the database from the .dat file
			RestoreBackup(oConnection, strDatFile, strRestorePath, bUseBackupPath, strNewDatabaseName, "Old");
		}

		protected void SetNewPassword()
		{		
			// Get connection string from config for master database
			IDorvolinConfig oConfig = new DorvolinConfig(cm_strConfigKey);
			
			if (oConfig.IsAscentCaptureInstance)
			{
				ConnectionStringGenerator oCS = new ConnectionStringGenerator(oConfig);
				string strConnectionString = oCS.MasterConnectionString;
				int iCommandTimeout = oConfig.CommandTimeout;
				Connection oConnection = new Connection(strConnectionString, iCommandTimeout);

				string strMSDEOldPasswords = oConnection.OpenReTryOldPWDs();

				try
				{
					// Update the password in the registry if we can open it
					if (strMSDEOldPasswords != null)
					{
						oConnection.ChangePassword(oConfig.SqlUserID, strMSDEOldPasswords, DorvolinConfig.MsdePassword);
						oConfig.SqlPassword = DorvolinConfig.MsdePassword;
					}
				}
				finally
				{
					oConnection.Close();
				}
			}
		}

		public void Backup()
		{
			try
			{
				// Connect to the Master DB
				IDorvolinConfig oConfig = new DorvolinConfig(cm_strConfigKey);
				IDorvolinConnection oConnection = this.OpenMaster(oConfig);
				string strBackupFile;

				try
				{
					// Get the old database database file path to use for restore
					string strSQL = string.Format(
						"SELECT filename FROM master.dbo.sysdatabases WHERE name='{0}'",
						EscapeLiteral(oConfig.DatabaseName));
					
					// Read files paths
					IDorvolinDataReader oReader = oConnection.GetDataReader(strSQL);
					
					// If can't find old database then ignore
					if (oReader.IsEOF())
					{
						oReader.CloseReader();
						return;
					}
					
					// Get old database path
					string strPath = oReader.GetFieldValue(0).ToString();
					oReader.CloseReader();
						
					// Get the new database path
					FileInfo oFile = new FileInfo(strPath);
					string strFolder = oFile.DirectoryName;
					strBackupFile = Path.Combine(strFolder, oConfig.DatabaseName + ".dat");
					
					// Back the database up
					strSQL = string.Format(
						"BACKUP DATABASE {0} TO DISK='{1}' WITH INIT",
						oConfig.DatabaseName, EscapeLiteral(strBackupFile));
					
					// Backup to file
					oConnection.Execute(strSQL, false);

					// Verify it to ensure a good backup (consider doing a complete
					//    RESTORE WITH LOAD to verify == BACKUP)
					strSQL = string.Format("RESTORE VERIFYONLY FROM DISK='{0}'", EscapeLiteral(strBackupFile));

					oConnection.Execute(strSQL, false);

					// Change password in oConnection in case Server is still running
					//    - this pwd is used for restoring backup
					//    This line has to be before DROP DATABASE otherwise server
					//    may be restarted before we change the pwd to the desired one
					//    i.e.: if the server is restarted between DROP DATABASE
					//    and UpdatePassword we cannot connect to the old DB with the
					//    old password ant thus we cannot change the pwd
					SetNewPassword();

					// If the backup verification succeeded drop the database
					strSQL = string.Format(
						"DROP DATABASE {0}", oConfig.DatabaseName);
					
					oConnection.Execute(strSQL, false);
				}
				finally
				{
					// Close connection
					oConnection.Close();
				}

				// Save the result back to the config
				oConfig.SqlServerBackupFile = strBackupFile;
			}
			catch(Exception oEx)
			{
				MsSqlException.Raise(ObroViaErrorEnum.OBROVIA_ERROR_BACKUP_FAILED, oEx);
			}
		}

		public IDorvolinConnection OpenForUpgrade()
		{
			IDorvolinConnection oConnection = null;

			try
			{
				IDorvolinConfig oConfig = new DorvolinConfig(cm_strConfigKey);
				oConnection = this.OpenMaster(oConfig);

				string strDatabaseName = oConfig.DatabaseName;

				// First see if it already exists
				if (DoesDatabaseExist(oConnection, strDatabaseName))
				{
					ChangeDatabase(oConnection, strDatabaseName);
					return oConnection;
				}
					
				// Retrieve the path and name information of the old database
				string strRestorePath = GetDatabaseFilePath(oConnection, "master");
				bool bUseBackupPath   = string.IsNullOrEmpty(strRestorePath);

				RestoreBackup(oConnection, oConfig.SqlServerBackupFile, strRestorePath,
					bUseBackupPath, strDatabaseName, string.Empty);
			}
			catch (Exception oEx)
			{
				MsSqlException.Raise(ObroViaErrorEnum.OBROVIA_ERROR_RESTORE_FAILED, oEx);
			}

			return oConnection;
		}

		private bool DoesDatabaseExist(IDorvolinConnection oConnection, string strDatabaseName)
		{
			// Is our database on the server already?
			string strSQL = string.Format("SELECT name FROM master.dbo.sysdatabases WHERE name='{0}'",
				EscapeLiteral(strDatabaseName));

			IDorvolinDataReader oReader = oConnection.GetDataReader(strSQL);
			bool bDatabaseExists = !oReader.IsEOF();
			oReader.CloseReader();

			return bDatabaseExists;
		}

		private void RestoreBackup(IDorvolinConnection oConnection, string strBackupFile, string strRestorePath,
			bool bUsePathFromBackup, string strDatabaseName, string strSuffix)
		{
			string strSQL;

			string strMove = GetMoveClause(strBackupFile, oConnection,
				strRestorePath, bUsePathFromBackup, strSuffix);

			// Try to restore the old database
			strSQL = string.Format(
				"RESTORE DATABASE {0} FROM DISK='{1}' WITH {2} REPLACE",
				strDatabaseName, EscapeLiteral(strBackupFile), strMove);
		
			oConnection.Execute(strSQL, false);

			// Point to the restored or used database
			ChangeDatabase(oConnection, strDatabaseName);
		}

		private string GetMoveClause(string strBackupFile, IDorvolinConnection oConnection,
			string strRestorePath, bool bUsePathFromBackup, string strSuffix)
		{
			// Build together the full logical db name and the relative
			//   path to the db file
			// e.g. 'MOVE '{0}' TO '{1}{2}', ...'
			string strMove = String.Empty;

			string strSQL = string.Format(
				"RESTORE FILELISTONLY FROM DISK='{0}'",
				EscapeLiteral(strBackupFile));
			
			// Read files paths
			IDorvolinDataReader oReader = oConnection.GetDataReader(strSQL);
			
			while(!oReader.IsEOF())
			{
				FileInfo oFile = new FileInfo((string)oReader.GetFieldValue(1));

				if (bUsePathFromBackup)
				{
					// Use the same path from the original backup
					strRestorePath = Path.GetDirectoryName(oFile.FullName);
				}

				strMove += string.Format(" MOVE '{0}' TO '{1}{2}{3}',",
					EscapeLiteral(oReader.GetFieldValue(0)),
					EscapeLiteral(Path.Combine(strRestorePath, Path.GetFileNameWithoutExtension(oFile.FullName))),
					EscapeLiteral(strSuffix), EscapeLiteral(oFile.Extension));

				oReader.MoveNextRow();
			}
			
			oReader.CloseReader();

			return strMove;
		}

		private string GetDatabaseFilePath(IDorvolinConnection oConnection, string strDatabase)
		{
			string strSQL = string.Format(
				"SELECT TOP 1 filename FROM master.dbo.sysdatabases WHERE name = N'{0}'",
				EscapeLiteral(strDatabase));

			IDorvolinDataReader oReader = oConnection.GetDataReader(strSQL);

			// Gives: C:\Program Files\Microsoft SQL Server\MSSQL.1\MSSQL\Data\master.mdf
			string strPath = string.Empty;

			if (!oReader.IsEOF())
			{
				strPath = Path.GetDirectoryName(oReader.GetFieldValue(0).ToString());
			}
			
			oReader.CloseReader();

			return strPath;
		}

		private void ChangeDatabase(IDorvolinConnection oConnection, string strDatabaseName)
		{
			string strSQL = string.Format("USE {0}", strDatabaseName);
			oConnection.Execute(strSQL, false);
		}

		// Doubles single quotes so the value can sit inside a SQL string literal
		private static string EscapeLiteral(object oValue)
		{
			return Convert.ToString(oValue).Replace("'", "''");
		}
	}
}
