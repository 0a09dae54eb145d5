using System;
using System.Data;
using Galtarix.ASBU;
using Galtarix.ASBU.Log;
using Galtarix.IObroVia;

namespace Galtarix.ObroVia
{
	/// <summary>
	/// This class implements a Galtarix-specific data reader over rows taken from
	/// an XML result set.
	/// </summary>
	internal class DorvolinXmlDataReader : IDorvolinDataReader
	{
		// this fields contain the input XML result set, from which onto data process
		// proper for this Galtarix-specific reader will be performed       
		private System.Data.DataRow[] m_oDataRows;
		// this member indicates the current row being processes within the result set
		private int m_nCurRow;
		// this member will hold the relevant table object, in whose context the data
		// manipulation within the current reader object takes place
		private DataColumnCollection m_oColumns;

		/// <summary>
		/// This class constructor will take an extra parameter, initializing local
		/// member objects.
		/// </summary>
		/// <param name="oDataRows">
		/// it's expected to pass here a collection of data rows as an entity
		/// being currently processed
		/// </param>
		/// <param name="oColumns">
		/// it's expected to pass here a table object which is the instructure
		/// of the XML table being currently processed
		/// </param>
		internal DorvolinXmlDataReader( System.Data.DataRow[] oDataRows, DataColumnCollection oColumns )
		{
			using( KdbLog oLog = new KdbLog( ) )
			{
				oLog.Assert( (oDataRows != null), "DorvolinXmlDataReader internal constructor precondition" + 
					"\"oDataRows != null\" not satisfied." ); 

				oLog.Assert( (oDataRows != null), "DorvolinXmlDataReader internal constructor precondition" + 
					"\"oColumns != null\" not satisfied." ); 

				m_oDataRows = oDataRows;
				m_oColumns = oColumns;
				m_nCurRow = 0;
			}
		}

		/// <summary>
		/// Get the value of the specified field in the current row.
		/// </summary>
		/// <param name="strFieldName">
		/// Name of the field whose value is to be
		/// retrieved.
		/// </param>
		/// <returns>
		/// The value of the specified field in the current row.
		/// </returns>
		public System.Object GetFieldValue( string strFieldName )
		{
			return (m_oDataRows[ m_nCurRow ])[ strFieldName ];
		}

		/// <summary>
		/// Get the value of the specified field in the current row.
		/// </summary>
		/// <param name="nField">Ordinal of the field whose value is to be retrieved.</param>
		/// <returns>The value of the specified field in the current row.</returns>
		public System.Object GetFieldValue( int nField )
		{
			string strFieldName = GetFieldName( nField );

			return (m_oDataRows[ m_nCurRow ])[ strFieldName ];
		}

		/// <summary>
		/// Move to the next row in the data set.
		/// </summary>
		/// <returns>True if there was a next row, else false if end of file has been reached.</returns>
		public bool MoveNextRow()
		{
			m_nCurRow ++;
			return !IsEOF();
		}

		/// <summary>
		/// Determines if end of file has been reached.
		/// </summary>
		/// <returns>True if end of file.</returns>
		public bool IsEOF()
		{
			return ( m_nCurRow >= (m_oDataRows.Length) );	
		}

		/// <summary>
		/// Get the count of fields in the current data result.
		/// </summary>
		/// <returns>The count of fields in the current result.</returns>
		public int GetFieldCount()
		{
			return m_oColumns.Count;
		}

		/// <summary>
		/// Get the name of the specified field.
		/// </summary>
		/// <param name="nField">Ordinal of the field whose name is to be retrieved.</param>
		/// <returns>The name of the specified field.</returns>
		public string GetFieldName( int nField )
		{
			return m_oColumns[ nField ].ColumnName;
		}

		/// <summary>
		/// Explicitly close the reader.
		/// </summary>
		public void CloseReader()
		{
		}	

		/// <summary>
		/// Get the data type for the specified field.
		/// </summary>
		/// <param name="nField">Ordinal of the field whose type is to be retrieved</param>
		/// <returns>The data type for the specified field.</returns>
		public Galtarix.IObroVia.ObroViaDataTypeEnum GetFieldDataType( int nField )
		{
			// this functionality is not supported and
			// shouldn't be used by DB MGR at all for XML files
			Exception oException = new Exception();
			throw new ObroViaException( Galtarix.IObroVia.ObroViaErrorEnum.DORVOLIN_DBERR_UNSUPPORTED, "",
				oException.Source, oException.StackTrace );
		}

	}
}
