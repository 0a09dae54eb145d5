using System;
using System.Collections;
using System.Runtime.InteropServices;
using Galtarix.IObroVia;

namespace Galtarix.ObroVia
{
	/// <summary>
	/// Summary description for DorvolinExportTable collection.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None),
	Guid("F9310064-FF9D-4cd5-A8CE-8374F4F7159E"),
	ComVisible(true),
	ProgId("ObroVia.DorvolinExportTables")]
	public class DorvolinExportTables : IDorvolinExportTables
	{
		// Members
		private string m_strWhereClause = "";
		private ArrayList m_oTables = new ArrayList();

		public void AddTable(string strTable, string strColumns)
		{
			m_oTables.Add(new DorvolinExportTable(strTable, strColumns));
		}

		public void AddTable(string strTable, string strColumns, string strOrderByColumns)
		{
			DorvolinExportTable oNewTable = new DorvolinExportTable(strTable, strColumns, strOrderByColumns);
			m_oTables.Add(oNewTable);
		}

		public void InsertTable(int nIndex, string strTable, string strColumns)
		{
			m_oTables.Insert(nIndex, new DorvolinExportTable(strTable, strColumns));
		}

		public void InsertTable(int nIndex, string strTable, string strColumns, string strOrderByColumns)
		{
			DorvolinExportTable oNewTable = new DorvolinExportTable(strTable, strColumns, strOrderByColumns);
			m_oTables.Insert(nIndex, oNewTable);
		}

		public void AddWhereCondition(string strWhereCondition)
		{
			// The first condition starts the WHERE clause,
			// later ones are joined with AND
			if (m_strWhereClause.Length == 0)
			{
				m_strWhereClause = "WHERE ";
			}
			else
			{
				m_strWhereClause += " AND ";
			}

			m_strWhereClause += strWhereCondition;
		}

		public string FormatExportStatement(IDorvolinExportTable oExportTable)
		{
			// Format the order by clause
			string strOrderByClause = FormatOrderByClause(oExportTable);

			// Construct the select command
			return string.Format("SELECT {0} FROM {1} {2} {3} ",
				oExportTable.Columns, oExportTable.TableName,
				m_strWhereClause, strOrderByClause);
		}

		private string FormatOrderByClause(IDorvolinExportTable oExportTable)
		{
			// Start with an empty clause
			string strOrderByClause = "";
			// Retrieve order by columsn
			string strOrderByColumns = oExportTable.OrderByColumns;

			// Create the orderby clause if desired
			if (strOrderByColumns.Length > 0)
			{
				// Construct the order by clause
				strOrderByClause = string.Format("ORDER BY {0}",
					strOrderByColumns);
			}

			// Return the result
			return strOrderByClause;
		}

		[ComVisible(false)]
		public ArrayList Tables
		{
			get{ return m_oTables; }
		}
	}
}
