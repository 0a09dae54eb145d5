using System;
using System.Collections.Specialized;

using Galtarix.IObroVia;


namespace Galtarix.ObroVia
{
	/// <summary>
	/// Base class for the database server-specific SchemaGetter classes; derived
	/// classes supply the database-specific queries.
	/// </summary>
	public class SchemaGetter : ISchemaGetter
	{
		private Galtarix.IObroVia.IDorvolinConnection m_oConnection;
		
		public SchemaGetter( IObroVia.IDorvolinConnection oConnection )
		{
			m_oConnection = oConnection;
		}
		
		/// <summary>
		/// This method returns an array of string containing schema information for all
		/// objects in the given database.
		/// </summary>
		/// <returns>
		/// An array of string; each element contains on schema item. This will be written to
		/// a file (one line for each array element) by ImportEman/ExportEman.
		/// </returns>
		public string[] GetSchema()
		{
			string[] arrReturn = null;

			bool bAlreadyOpen = Connection.IsOpen();
			if( bAlreadyOpen )
			{
				arrReturn = DumpSchema();
			}
			else
			{
				try
				{
					Connection.Open();
					arrReturn = DumpSchema();

				}
				finally
				{
					Connection.Close();
				}
			}
			return arrReturn;
		}

		/// <summary>
		/// Database-specific query for foreign keys. Must return a recordset with the
		/// following fields: FK_NAME, FKTABLE_NAME, FKCOLUMN_NAME, PKTABLE_NAME,
		/// PKCOLUMN_NAME, UPDATE_RULE, DELETE_RULE. Should be sorted by FK_NAME and
		/// ascending ordinal.
		/// </summary>
		protected virtual string SqlSelectFKs 
		{ 
			get 
			{ 
				return ""; 
			} 
		} 


		/// <summary>
		/// Database-specific query for tables and views. Must return a recordset with the
		/// following fields: TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, TABLE_TYPE,
		/// DATE_CREATED, DATE_MODIFIED. Should be sorted by TABLE_CATALOG, TABLE_SCHEMA,
		/// TABLE_NAME.
		/// </summary>
		protected virtual string SqlSelectTables
		{
			get
			{
				return "";
			}
		}


		/// <summary>
		/// Database-specific query for columns. Must return a recordset with the
		/// following fields: TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, COLUMN_NAME,
		/// ORDINAL_POSITION, CHARACTER_MAXIMUM_LENGTH, IS_NULLABLE, DATA_TYPE,
		/// NUMERIC_SCALE, NUMERIC_PRECISION. Should be sorted by TABLE_CATALOG,
		/// TABLE_SCHEMA, TABLE_NAME, ORDINAL_POSITION.
		/// </summary>
		protected virtual string SqlSelectColumns
		{
			get
			{
				return "";
			}
		}

		/// <summary>
		/// Database-specific query for primary keys. Must return a recordset with the
		/// following fields: TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, PK_NAME,
		/// COLUMN_NAME, ORDINAL. Should be sorted by TABLE_CATALOG, TABLE_SCHEMA,
		/// TABLE_NAME, ORDINAL.
		/// </summary>
		protected virtual string SqlSelectPrimaryKeys
		{
			get
			{
				return "";
			}
		}

		/// <summary>
		/// Database-specific query for indexes. Must return a recordset with the
		/// following fields: TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, INDEX_CATALOG,
		/// INDEX_NAME, TYPE, INDEX_SCHEMA, PRIMARY_KEY, COLUMN_NAME, UNIQUE, CLUSTERED,
		/// FILL_FACTOR, ORDINAL_POSITION. Sould be sorted by TABLE_CATALOG,
		/// TABLE_SCHEMA, TABLE_NAME, INDEX_CATALOG, INDEX_NAME.
		/// 
		/// Note that some RDBMSs require special characters to delimit qualified names,
		/// and the length of the name might be limited.  TABLE_NAME must be qualified,
		/// INDEX_NAME should be qualified and within the database defined length.
		/// </summary>
		protected virtual string SqlSelectIndices
		{
			get 
			{
				return "";
			}
		}
	
		/// <summary>
		/// Database-specific query for stored procedures. Must return a recordset with the
		/// following columns: SPECIFIC_CATALOG, SPECIFIC_SCHEMA, SPECIFIC_NAME,
		/// ROUTINE_DEFINITION, CREATE_DATE, MOD_DATE. This should be sorted by
		/// SPECIFIC_NAME.
		/// 
		/// Note that some RDBMSs require special characters to delimit qualified names,
		/// and the length of the name might be limited.  SPECIFIC_NAME must be qualified,
		/// TABLE_NAME should be qualified and within the database defined length.
		/// </summary>
		protected virtual string SqlSelectStoredProcedures
		{
			get
			{
				return "";
			}
		}

		/// <summary>
		/// Database-specific query for stored procedure parameters. Must return a recordset
		/// with the following fields: SPECIFIC_CATALOG, SPECIFIC_SCHEMA, SPECIFIC_NAME,
		/// PARAMETER_NAME, ORDINAL_POSITION, PARAMETER_MODE, IS_RESULT, DATA_TYPE,
		/// CHARACTER_MAXIMUM_LENGTH, NUMERIC_SCALE, NUMERIC_PRECISION.
		/// Should be sorted by SPECIFIC_CATALOG, SPECIFIC_SCHEMA, SPECIFIC_NAME,
		/// PARAMETER_NAME.
		/// </summary>
		protected virtual string SqlSelectParemeters
		{
			get 
			{
				return "";
			}
		}

		#region Protected Methods

		/// <summary>
		/// Template method to dump the whole schema and return the result on a string
		/// collection.
		/// </summary>
		protected string[] DumpSchema()
		{
			string[] arrReturn = null;
			System.Collections.Specialized.StringCollection strSchema 
				= new System.Collections.Specialized.StringCollection( );
			strSchema.Add( DateTime.Now.ToString() );
			strSchema.Add( "" );
		
			try
			{
				// add schema description, such as tables, columns, primary key, foreign key,
				// ... etc
				DumpSchema( "Tables", SqlSelectTables, ref strSchema );
				DumpSchema( "Columns", SqlSelectColumns, ref strSchema );
				DumpSchema( "PrimaryKeys", SqlSelectPrimaryKeys, ref strSchema );
				DumpSchema( "ForeignKeys", SqlSelectFKs, ref strSchema );
				// add index information
				DumpSchema( "Indexes", SqlSelectIndices, ref strSchema );
				// side-wide stored procedures and parameters
				DumpSchema("Stored Procedures", SqlSelectStoredProcedures, ref strSchema );
				DumpSchema("ProcedureParameters", SqlSelectParemeters, ref strSchema );
				arrReturn = new string[ strSchema.Count ];
				strSchema.CopyTo( arrReturn, 0 );
			}
			catch( Exception oException )
			{
				ObroViaException.Raise( ObroViaErrorEnum.DORVOLIN_DBERR_BADRECORDSET, oException );
			}
			return arrReturn;
		}	

		/// <summary>
		/// Dump a SQL SELECT statement result to a string collection.
		/// </summary>
		/// <param name="strTitle">Title of the dump; i.e.: Tables, Columns, etc.</param>
		/// <param name="strSQL">SQL SELECT statement results to dump.</param>
		/// <param name="oSchema">Output string collection to be appended to.</param>
		private void DumpSchema( string strTitle, string strSQL, ref System.Collections.Specialized.StringCollection oSchema )
		{
			if( strSQL.Length > 0 )
			{
				oSchema.Add( "*** " + strTitle + " ***" );
				oSchema.Add( "" );

				IDorvolinDataReader oReader = Connection.GetDataReader( strSQL );	

				try
				{
					while( !oReader.IsEOF( ) )
					{
						int nFields = oReader.GetFieldCount( );
						for( int i=0; i<nFields; ++i )
						{
							oSchema.Add( oReader.GetFieldName( i ) + ": " + oReader.GetFieldValue( i ) );
						}
						oSchema.Add( "" );	

						oReader.MoveNextRow();
					}
				}
				finally
				{
					oReader.CloseReader();
				}
			}
		}
	
		#endregion // Protected Methods

		#region DLL-Internal Properties

		private IObroVia.IDorvolinConnection Connection
		{
			get { return m_oConnection; }
		}

		#endregion // DLL-Internal Properties
	}
}
