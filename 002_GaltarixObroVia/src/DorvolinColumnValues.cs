using System;
using System.Collections;
using System.Globalization;
using Galtarix.IObroVia;

namespace Galtarix.ObroVia
{
	/// <summary>
	/// Values given to columns on export and import. A column value replaces the value of a column in
	/// every row; a lookup value replaces one value of a column (the translation of that value).
	/// </summary>
	public class DorvolinColumnValues : IDorvolinColumnValues
	{
		private readonly Hashtable m_oColumnValues = new Hashtable(StringComparer.OrdinalIgnoreCase);
		private readonly Hashtable m_oLookupValues = new Hashtable(StringComparer.OrdinalIgnoreCase);

		public void AddColumnValue(string strTable, string strColumn, object oValue)
		{
			m_oColumnValues[Key(strTable, strColumn)] = oValue;
		}

		public void AddLookupValue(string strTable, string strColumn, object oLookupValue, object oValue)
		{
			m_oLookupValues[Key(strTable, strColumn) + "\0" + ValueKey(oLookupValue)] = oValue;
		}

		/// <summary>
		/// The value for a column: the translation of the lookup value where one is given (no lookup
		/// value: none is looked up), else the column's value where one is given, else the default.
		/// </summary>
		public object GetValue(string strTable, string strColumn, object oLookupValue, object oDefault)
		{
			string strKey = Key(strTable, strColumn);
			if (oLookupValue != null)
			{
				string strLookupKey = strKey + "\0" + ValueKey(oLookupValue);
				if (m_oLookupValues.ContainsKey(strLookupKey))
					return m_oLookupValues[strLookupKey];
			}
			if (m_oColumnValues.ContainsKey(strKey))
				return m_oColumnValues[strKey];
			return oDefault;
		}

		public string Format(string strTable, string strColumn, object oValue, IDorvolinSQLFormatterHelper oFormatterHelper)
		{
			return Format(strTable, strColumn, oValue, oValue, oFormatterHelper);
		}

		/// <summary>The column's value (see GetValue) as a SQL literal.</summary>
		public string Format(string strTable, string strColumn, object oLookupValue, object oValue,
			IDorvolinSQLFormatterHelper oFormatterHelper)
		{
			object oResult = GetValue(strTable, strColumn, oLookupValue, oValue);
			return new DorvolinSQLFormatter(oFormatterHelper).Format(oResult ?? DBNull.Value);
		}

		private static string Key(string strTable, string strColumn)
		{
			return strTable + "." + strColumn;
		}

		private static string ValueKey(object oValue)
		{
			return Convert.ToString(oValue, CultureInfo.InvariantCulture);
		}
	}
}
