using Galtarix.IObroVia;

namespace Galtarix.ObroVia
{
	/// <summary>
	/// One table to export: its name, its columns (a comma-separated list) and their order.
	/// </summary>
	public class DorvolinExportTable : IDorvolinExportTable
	{
		private readonly string m_strTableName;
		private readonly string m_strColumns;
		private readonly string m_strOrderByColumns;
		private readonly string[] m_astrFieldNames;

		public DorvolinExportTable(string strTable, string strColumns) : this(strTable, strColumns, "")
		{
		}

		public DorvolinExportTable(string strTable, string strColumns, string strOrderByColumns)
		{
			m_strTableName = strTable;
			m_strColumns = strColumns;
			m_strOrderByColumns = strOrderByColumns ?? "";
			m_astrFieldNames = strColumns.Split(',');
			for (int i = 0; i < m_astrFieldNames.Length; i++)
			{
				// "expression AS name" or "expression name": the field is named by the last word
				string[] astrWords = m_astrFieldNames[i].Trim().Split((char[])null, System.StringSplitOptions.RemoveEmptyEntries);
				m_astrFieldNames[i] = astrWords[astrWords.Length - 1];
			}
		}

		public string TableName
		{
			get { return m_strTableName; }
		}

		public string Columns
		{
			get { return m_strColumns; }
		}

		public string OrderByColumns
		{
			get { return m_strOrderByColumns; }
		}

		/// <summary>Name of the field at the given position of the column list.</summary>
		public string GetFieldName(int nField)
		{
			return m_astrFieldNames[nField];
		}
	}
}
