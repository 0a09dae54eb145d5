using System;
using System.Text;
using System.Data;
using Galtarix.IObroVia;

namespace Galtarix.ObroVia
{
	internal sealed class DorvolinImportExportXml
	{

		private const bool cm_bWantReturn = false;

		public static void ExportXml(IDorvolinConnection oExportConnection, string strFileName,
									 string strRootElementName,
									 IDorvolinExportTables oExportTables,
									 IDorvolinColumnValues oColumnValues)
		{
			try
			{
				// Create the DataSet
				using (DataSet oDataSet = new DataSet(strRootElementName))
				{
					DorvolinColumnValues oColValues = oColumnValues as DorvolinColumnValues;

					// From each table in the DorvolinExportTables object 
					// retrieve the required data from the database
					foreach(DorvolinExportTable oExportTable in ((DorvolinExportTables)oExportTables).Tables)
					{
						if (!oDataSet.Tables.Contains(oExportTable.TableName))
						{
							AddTableDataToDataset(oDataSet, oExportTable, oExportTables, oExportConnection, oColValues);
						}
					}

					// Save it all into an XML file using schema
					oDataSet.WriteXml(strFileName, XmlWriteMode.WriteSchema);
				}
			}
			catch (Exception ex)
			{
				ObroViaException.Raise(ObroViaErrorEnum.OBROVIA_ERROR_EXPORT_FAILED, ex);
			}
		}


		public static void ImportXml(IDorvolinConnection oImportConnection, string strFileName, bool bOverwrite,
			IDorvolinColumnValues oColumnValues, IDorvolinTableConstraints oTableConstraints)
		{
			try
			{
				using (DataSet oDataSet = new DataSet())
				{
					// Load file into dataset
					oDataSet.ReadXml(strFileName, XmlReadMode.ReadSchema);
					
					// Remember if we are in a transaction
					bool bInTransaction = oImportConnection.IsInTransaction();

					if (!bInTransaction)
						oImportConnection.BeginTransaction();

					try
					{
						// Delete any existing stuff if required
						if (bOverwrite)
							DeleteExistingRows(oImportConnection, oDataSet, oColumnValues);
						
						// Insert into the target tables using
						// sql insert statements constructed from the dataset
						InsertDataSetRows(oImportConnection, oDataSet, oColumnValues, oTableConstraints);

						if (!bInTransaction)
							oImportConnection.CommitTransaction();
					}
					catch (Exception oEx)
					{
						if (!bInTransaction)
							oImportConnection.RollbackTransaction();

						// Done once more only where this import's own transaction was rolled back
						if (!bInTransaction && IsDianaNodesError(oEx))
						{
							bool bRetry = oImportConnection.TransactionCacheRetryEnabled;

							try
							{
								oImportConnection.TransactionCacheRetryEnabled = false;
								oImportConnection.BeginTransaction();
					
								// Delete any existing stuff if required
								if (bOverwrite)
									DeleteExistingRows(oImportConnection, oDataSet, oColumnValues);
						
								// Insert into the target tables using
								// sql insert statements constructed from the dataset
								InsertDataSetRows(oImportConnection, oDataSet, oColumnValues, oTableConstraints);

								oImportConnection.CommitTransaction();
							}
							catch
							{
								if (oImportConnection.IsInTransaction())
									oImportConnection.RollbackTransaction();
								throw;
							}
							finally
							{
								oImportConnection.TransactionCacheRetryEnabled = bRetry;
							}
						}
						else
						{
							// Rethrow the exception
							throw;
						}
					}
				}
			}
			catch (Exception ex)
			{
				ObroViaException.Raise(ObroViaErrorEnum.OBROVIA_ERROR_IMPORT_FAILED, ex);
			}
		}

		private static bool IsDianaNodesError(Exception oEx)
		{
			bool bResult = false;

			if (oEx is ObroViaException)
			{
				// Cast to our exception
				ObroViaException oDBEx = (ObroViaException)oEx;
				
				// Cast to enum
				ObroViaErrorEnum eError = (ObroViaErrorEnum)(oDBEx.ErrorCode & 0xffff);

				// Set result
				bResult = (eError == ObroViaErrorEnum.OBROVIA_ERROR_DIANA_BARCODEUSERDLL_COLLISION);
			}
			
			return bResult;
		}


		private static void DeleteExistingRows(IDorvolinConnection oConnection, DataSet oDataSet,
			IDorvolinColumnValues oColumnValues)
		{
			if (oColumnValues == null)
			{
				oColumnValues = new DorvolinColumnValues();
			}

			// Take each of the tables in the DataSet
			foreach (DataTable oDataTable in oDataSet.Tables)
			{
				string strDelimiter = "";

				// If there is a primary key defined delete the rows
				// using the where condition "<PrimaryKey> in (<Row_Ids>)"
				// otherwise construct more complicated Statement using
				// the primary key columns only. This will fail of course
				// if user attempts to keep row information with the blank
				// primary key pre-requisite.
				if (oDataTable.PrimaryKey.Length == 1)
				{
					string strList = "";

					// Take the first primary key column (unlikely to have
					// multiple ones when only a single ID column is present)
					DataColumn oDC = oDataTable.PrimaryKey[0];

					// Go through all the rows in the table (this should not be a
					// problem for batch cat remote tables as they contain at most ~10k records
					// ... These tables for sure should not contain millions of records!!!)
					foreach (DataRow oDataRow in oDataTable.Rows)
					{
						// Take the Id
						object oPkValue = oDataRow[oDC.ColumnName];

						// Need to know if to use quotes
						string strValue = oColumnValues.Format(oDataTable.TableName, oDC.ColumnName, oPkValue, oConnection.FormatterHelper);

						strList += strDelimiter + strValue;

						strDelimiter = ",";
					}

					// Create the delete statement (no rows: delete all rows, as below)
					string strSQL = strList.Length == 0 ? string.Format("DELETE FROM {0}", oDataTable.TableName) :
						string.Format("DELETE FROM {0} WHERE {1} IN ({2}) ",
							oDataTable.TableName,
							oDataTable.PrimaryKey[0].ColumnName,
							strList);
					// Delete Data
					oConnection.Execute(strSQL, cm_bWantReturn);
				}
				else
				{
					// No ID column to reference so have to delete rows on the where condition
					// containing values from the primary keys
					string strWhereCondition = "";
					// Have to loop thru all the rows even if we know that there will be many
					// items that will be equal. Primary key element required only to construct
					// the delete statement

					// Take each row in the table
					foreach (DataRow oDataRow in oDataTable.Rows)
					{
						// Each row's condition stands in parentheses, joined with OR
						string strRowCondition = "";
						strDelimiter = "";
						// For each primary key element construct
						// the where condition clause for delete
						foreach (DataColumn oDataColumn in oDataTable.PrimaryKey)
						{
							// Get the column id value
							object oColumnValue = oDataRow[oDataColumn.ColumnName];

							// Need to know if to use quotes
							string strValue = oColumnValues.Format(oDataTable.TableName, oDataColumn.ColumnName, oColumnValue, oConnection.FormatterHelper);

							strRowCondition += strDelimiter + string.Format("{0} = {1} ",
								oDataColumn.ColumnName, strValue);

							strDelimiter = "AND ";
						}
						if (strRowCondition.Length > 0)
							strWhereCondition += (strWhereCondition.Length > 0 ? "OR (" : "(") + strRowCondition + ") ";
					}
					// if we have a condition (we might have zero rows in the table)
					// then delete the rows based on the primary key from which where
					// condition was constructed. Also used the thing for continuing
					// importing the rows from table regardless if the deletion failed
					// or not (the table might be completely empty for example)
					if (strWhereCondition.Length > 0)
					{
						// Construct the query
						string strSQL = string.Format("DELETE FROM {0} WHERE {1}",
							oDataTable.TableName,
							strWhereCondition);
						// Delete Data
						oConnection.Execute(strSQL, cm_bWantReturn);

					}
					else
					{
						// No rows whatsoever in the table so just delete all
						// rows in the target table regardless of their information
						string strSQL = string.Format("DELETE FROM {0}",
							oDataTable.TableName);
						oConnection.Execute(strSQL, cm_bWantReturn);
					}
				}
			}
		}

		private static void InsertDataSetRows(IDorvolinConnection oConnection, DataSet oDataSet,
			IDorvolinColumnValues oColumnValues, IDorvolinTableConstraints oIDorvolinTableConstraints)
		{
			// Cast the DorvolinTableConstraints object instance
			DorvolinTableConstraints oTableConstraints = (DorvolinTableConstraints) oIDorvolinTableConstraints;

			if (oColumnValues == null)
			{
				oColumnValues = new DorvolinColumnValues();
			}

			// Cast the values
			DorvolinColumnValues oDorvolinColumnValues = (DorvolinColumnValues) oColumnValues;

			// SQL Formatter helper
			IDorvolinSQLFormatterHelper oFormatterHelper = oConnection.FormatterHelper;
			
			// Go through each table
			foreach (DataTable oDataTable in oDataSet.Tables)
			{
				// Table name
				string strTableName = oDataTable.TableName;

				// The columns of the target table.
				// Constructed dynamically instead of specifying them manually
				StringBuilder strColumns = new StringBuilder();

				// Construct the Table Columns 
				foreach (DataColumn oDataColumn in oDataTable.Columns)
				{
					// Take the column name
					string strColumnName = oDataColumn.ColumnName;

					// Format the name
					string strFormattedColumnName = oFormatterHelper.FormatColumnName(strColumnName);
					
					strColumns.AppendFormat("{0},", strFormattedColumnName);
				}

				// Discard the last comma which should be there
				strColumns.Remove(strColumns.Length - 1, 1);

				// Get the constraints
				IDorvolinTableConstraint oConstraint = null;

				if (oTableConstraints != null && oTableConstraints.Count > 0)
				{
					oConstraint = oTableConstraints.GetTableConstraint(strTableName);
				}

				// Take each of the rows that needs to be copied.
				foreach (DataRow oDataRow in oDataTable.Rows)
				{
					// Declare
					string strValues = "";
					string strCommaDelimter = "";

					// Construct the required Value List for insert statement without
					// specifying the explicit column name list. Is of course causing problems
					// if a column column is added to the ACSYstem database later on
					foreach (DataColumn oDataColumn in oDataTable.Columns)
					{
						// Column name
						string strColumnName = oDataColumn.ColumnName;

						// Get datatable value
						object oValue = oDataRow[strColumnName];

						object vDataRowValue;
	
						// Check if the constraints contain the column
						if (oConstraint != null && oConstraint.HasColumn(strColumnName))
						{
							// Take the default value
							vDataRowValue = System.DBNull.Value;
						}
						else
						{
							// Take the value from the data row
							vDataRowValue = oValue;
						}

						// Lookup columns get no implied value
						object oImpliedLookupValue = 
							(ColumnHasLookupValue(strColumnName) ? null : vDataRowValue);

						// Format the value
						string strValue = oDorvolinColumnValues.Format(strTableName,
																strColumnName, 
																oImpliedLookupValue,
																vDataRowValue,
																oFormatterHelper);

						// Append the value to value list with comma delimetr
						strValues += strCommaDelimter + strValue;

						// Set the delimeter for the next round
						strCommaDelimter = ",";
					}

					// Skip the ones that are not valid due to formatting problems
					if (strValues.Length > 0)
					{
						// Construct the query
						string strSQL = string.Format("INSERT INTO {0} ({1}) VALUES ({2});",
							strTableName, strColumns.ToString(), strValues);

						// Insert Data into table
						oConnection.Execute(strSQL, cm_bWantReturn);
					}
				}
			}

			// Update the table translation values if so required
			if (oTableConstraints != null && oTableConstraints.Count > 0)
			{
				foreach (DorvolinTableConstraint oTableConstraint in oTableConstraints.GetTables())
				{
					// Cache the values
					string strTableName = oTableConstraint.TableName;
					DataTable oImportDataTable = oDataSet.Tables[strTableName];

					// Go through each row in the each table
					foreach (DataRow oImportDataRow in oImportDataTable.Rows)
					{
						// Declare
						string strImportSet = "";
						string strSetDelimter = "SET ";

						// Get the column values
						foreach (string strColumnName in oTableConstraint.Columns)
						{
							strImportSet = strImportSet + strSetDelimter +
								strColumnName + "=" +
								oDorvolinColumnValues.Format(strTableName, strColumnName, 
								oImportDataRow[strColumnName], oFormatterHelper);

							strSetDelimter = ",";
						}

						// If we have anything to work with
						if (strImportSet.Length > 0)
						{
							// Get all the pks
							string[] astrPK = oTableConstraint.GetPrimaryKeyColumns();
							// Construct a query
							string strSQL = string.Format("UPDATE {0} {1}", strTableName, strImportSet);

							// Add the where criteria
							strSetDelimter = " WHERE ";

							// Append the where clause for each key column
							foreach (string strPKColumn in astrPK)
							{
								strSQL += strSetDelimter;
								strSQL += string.Format("{0}={1}", strPKColumn, 
									oDorvolinColumnValues.Format(strTableName, strPKColumn,
									oImportDataRow[strPKColumn], oFormatterHelper));

								strSetDelimter = " AND ";
							}

							// Append the ;
							strSQL += ";";

							// Execute the statement
							oConnection.Execute(strSQL, cm_bWantReturn);
						}
					}
				}
			}
		}

		private static Type GetDataSetType(ObroViaDataTypeEnum eDorvolinType)
		{
			switch (eDorvolinType)
			{
				case ObroViaDataTypeEnum.ObroViaWChar:

					return typeof(string);
				
				case ObroViaDataTypeEnum.ObroViaBit:
					
					return typeof(bool);

				case ObroViaDataTypeEnum.ObroViaInt1U:
				
					return typeof(byte);

				case ObroViaDataTypeEnum.ObroViaInt2: 

					return typeof(short);

				case ObroViaDataTypeEnum.ObroViaInt4:

					return typeof(int);

				case ObroViaDataTypeEnum.ObroViaInt8: 

					return typeof(long);

				case ObroViaDataTypeEnum.ObroViaTimestampDateTime:
					
					return typeof(DateTime);

				case ObroViaDataTypeEnum.ObroViaReal4:
					
					return typeof(float);

				case ObroViaDataTypeEnum.ObroViaReal8:
					
					return typeof(double);

				default:

					return typeof(string);
			}
		}

		private static void AddTableDataToDataset(DataSet oDataSet, 
			DorvolinExportTable oTable, IDorvolinExportTables oDorvolinTables,
			IDorvolinConnection oExportConnection, DorvolinColumnValues oDorvolinColumnValues)
		{
			string strSQL = oDorvolinTables.FormatExportStatement(oTable);
			
			IDorvolinDataReader oECReader = oExportConnection.GetDataReader(strSQL);

			try
			{
				int iFields = oECReader.GetFieldCount();
				DataTable oDataTable = new DataTable(oTable.TableName);

				// Create the table columns
				for (int i = 0; i < iFields; i++)
				{
					string strColumnName = oTable.GetFieldName(i);
					oDataTable.Columns.Add(strColumnName, GetDataSetType(oECReader.GetFieldDataType(i)));
				}

				// Add rows
				while (!oECReader.IsEOF())
				{
					// Take the values
					Object[] oValues = new Object[iFields];

					// Go through each column
					for (int i = 0; i < iFields; i++)
					{
						// Cache the value
						object oValue = oECReader.GetFieldValue(i);
						string strColumnName = oTable.GetFieldName(i);

						// Test for null value
						if (oValue == System.DBNull.Value)
						{
							ObroViaDataTypeEnum eFieldType = oECReader.GetFieldDataType(i);
							// Null value
							oValue = DorvolinSQLFormatter.FormatNullValue(oValue, eFieldType);
						}

						// If the value is the name for the lookup value
						// Then use qualified value
						oValues[i] = oDorvolinColumnValues.GetValue(oTable.TableName, 
							strColumnName, oValue, oValue); 
					}
					// Add the row
					oDataTable.LoadDataRow(oValues, true);
					
					// Next row
					oECReader.MoveNextRow();
				}

				// Add the table
				oDataSet.Tables.Add(oDataTable);
			}
			finally
			{
				// Close the reader
				oECReader.CloseReader();
			}
		}

		private static bool ColumnHasLookupValue(string strColumnName)
		{
			return 
				String.Compare(strColumnName, "BatchID", StringComparison.OrdinalIgnoreCase) == 0 ||
				String.Compare(strColumnName, "ExternalBatchID", StringComparison.OrdinalIgnoreCase) == 0;
		}
	}
}
