using System;
using System.Collections;
using Galtarix.IObroVia;

namespace Galtarix.ObroVia
{
	/// <summary>
	/// The table constraints of an import: per table, the columns inserted empty and set afterwards.
	/// </summary>
	public class DorvolinTableConstraints : IDorvolinTableConstraints
	{
		private readonly ArrayList m_oTables = new ArrayList();
		private readonly Hashtable m_oByName = new Hashtable(StringComparer.OrdinalIgnoreCase);

		public int Count
		{
			get { return m_oTables.Count; }
		}

		public void AddTableConstraint(IDorvolinTableConstraint oTableConstraint)
		{
			m_oTables.Add(oTableConstraint);
			m_oByName[oTableConstraint.TableName] = oTableConstraint;
		}

		/// <summary>The constraint of the table, or null.</summary>
		public IDorvolinTableConstraint GetTableConstraint(string strTableName)
		{
			return (IDorvolinTableConstraint)m_oByName[strTableName];
		}

		public ICollection GetTables()
		{
			return m_oTables;
		}
	}
}
