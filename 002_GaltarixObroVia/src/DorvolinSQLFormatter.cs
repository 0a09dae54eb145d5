using System;
using System.Globalization;
using Galtarix.ASBU.Xml;
using Galtarix.IObroVia;

namespace Galtarix.ObroVia
{
	/// <summary>
	/// Formats values as SQL literals.
	/// </summary>
	internal class DorvolinSQLFormatter
	{
		#region Private Members

		private IDorvolinSQLFormatterHelper m_oDorvolinSQLFormatHelper;

		#endregion // Private Members

		public DorvolinSQLFormatter( IDorvolinSQLFormatterHelper oFormatHelper )
		{
			m_oDorvolinSQLFormatHelper = oFormatHelper;
		}

		public string Format( ObroViaDataTypeEnum oDataType, object oValue )
		{
			if(oValue is System.DBNull)
				return "NULL";

			string strValue = DefaultFormat( oValue );
			switch( oDataType )
			{
				case ObroViaDataTypeEnum.OBROVIA_DATETIME:
					// Fix for 5.0.0 beta, bug #7529:
					// Do not allow datetime values with two-digit number in the year 
					// (first two are ignored by the SQL server).
					strValue = DateTime.Parse(strValue).ToString( DataElement.GetDateFormat() );
					
					if( null != m_oDorvolinSQLFormatHelper )
					{
						strValue = m_oDorvolinSQLFormatHelper.DateFormat( strValue );
					}
					break;

				case ObroViaDataTypeEnum.OBROVIA_CHARFIXLEN:
				case ObroViaDataTypeEnum.OBROVIA_CHARPREC:
				case ObroViaDataTypeEnum.OBROVIA_CHARVARLEN:
				case ObroViaDataTypeEnum.OBROVIA_CHARVARYING:
				case ObroViaDataTypeEnum.OBROVIA_STRING:
					IDorvolinSQLFormatterHelper oHelper = m_oDorvolinSQLFormatHelper ?? (new DorvolinSqlFormatterHelper( ));
					// In some cases, the string is formatted with single quotes.
					// Replace the delimiter with an alternate quote delimiter
					strValue = oHelper.ReplaceSingleQuotes(strValue);
					strValue = oHelper.StringFormat(strValue);

					break;

				case ObroViaDataTypeEnum.OBROVIA_STRINGDB:
				case ObroViaDataTypeEnum.OBROVIA_GUID:
					// Storing in lowercase is required for Oracle and not harmful
					// to other DBMS types (though we don't use it - yet - for other
					// servers).
					strValue = "'" + strValue + "'";
					strValue = strValue.ToLowerInvariant();
					break;

				case ObroViaDataTypeEnum.OBROVIA_BOOLEAN:
					string strSimpleValue = oValue.ToString().ToLowerInvariant();
					bool bIsTrue = !( 
						"false".Equals(strSimpleValue) ||
						"0".Equals(strSimpleValue)
						);
					strValue = (m_oDorvolinSQLFormatHelper ?? new DorvolinSqlFormatterHelper( )).BooleanFormat( bIsTrue );
					break;
			
				case ObroViaDataTypeEnum.OBROVIA_PERMISSION:
				case ObroViaDataTypeEnum.OBROVIA_LOOKUP:
				case ObroViaDataTypeEnum.OBROVIA_ORDINAL:
				case ObroViaDataTypeEnum.OBROVIA_COUNTER:
				case ObroViaDataTypeEnum.OBROVIA_NUMERIC:
				case ObroViaDataTypeEnum.OBROVIA_RUNNINGNUM:
				case ObroViaDataTypeEnum.OBROVIA_ID:
					// Do not perform any formatting. 
					break;
			}
			return strValue;
		}

		public object FormatParameter( IDorvolinParameter oParameter )
		{
			object oReturn = oParameter.Value;
			
			// Different databases cannot have differing quoting I.E. (ID, ID or "Id")  
			// Using IDs are case sensitive <GUID>  
			if( ObroViaDataTypeEnum.OBROVIA_GUID == oParameter.DataType )
			{
				// The GUID is stored as a varchar.
				string strGuid = DefaultFormat( oParameter.Value );
				oReturn = strGuid.ToLowerInvariant();
			}
			return oReturn;
		}

		public string Format( object oValue )
		{
			if(oValue is System.DBNull)
				return "NULL";

			string strValue = DefaultFormat( oValue );
			Type oType = oValue.GetType();
			switch( oType.Name.ToLowerInvariant() )
			{
				case "boolean":
					strValue = this.Format( ObroViaDataTypeEnum.OBROVIA_BOOLEAN, oValue );
					break;
				case "datetime":
					strValue = this.Format( ObroViaDataTypeEnum.OBROVIA_DATETIME, oValue ); 
					break;
				case "string":
					strValue = this.Format( ObroViaDataTypeEnum.OBROVIA_STRING, oValue );
					break;
			}
			return strValue;
		}

		/// <summary>
		/// Returns true when the data type is treated as a string. This method
		/// can be used by code that needs to replace a null date with DBNull.
		/// </summary>
		/// <param name="oDataType">Data type to check.</param>
		/// <returns>True if oDataType is a string type; stores as '' rather then NULL.</returns>
		public static bool IsStringDataType( ObroViaDataTypeEnum oDataType )
		{
			switch( oDataType )
			{
				case ObroViaDataTypeEnum.OBROVIA_CHARFIXLEN:
				case ObroViaDataTypeEnum.OBROVIA_CHARPREC:
				case ObroViaDataTypeEnum.OBROVIA_CHARVARLEN:
				case ObroViaDataTypeEnum.OBROVIA_CHARVARYING:
				case ObroViaDataTypeEnum.OBROVIA_STRING:
				case ObroViaDataTypeEnum.OBROVIA_GUID:
					return true;

				default:
					return false;
			}
		}
		
		/// <summary>
		/// Replaces Nulls with empty strings for string data types.
		/// </summary>
		/// <param name="oValue">Object received.</param>
		/// <param name="oDataType">Data type.</param>
		/// <returns>A string.Empty string if appropriate.</returns>
		public static object FormatNullValue( object oValue, ObroViaDataTypeEnum oDataType )
		{
			if( ( IsStringDataType(oDataType) ) &&
				(oValue == System.DBNull.Value) )
			{
				oValue = "";
			}

			return oValue;
		}

		/// <summary>
		/// Format the value using culture invariant syntax.
		/// </summary>
		/// <param name="oValue">Value to format.</param>
		/// <returns>The value formatted as a string.</returns>
		protected static string DefaultFormat( object oValue )
		{
			return string.Format(System.Globalization.NumberFormatInfo.InvariantInfo, "{0}", oValue);
		}
	}
}
