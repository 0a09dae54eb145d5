/*
 * Holds a table name plus two sets of column names: all columns, and primary key columns. Each set
 * is a Hashtable keyed and valued by the name, so repeated adds are ignored. Adding a primary key
 * column does not add it to Columns; callers add both. COM clients reach the class only through
 * IDorvolinTableConstraint, since no class interface is generated.
 */
using System.Collections;
using System.Runtime.InteropServices;
using Galtarix.IObroVia;

namespace Galtarix.ObroVia
{
    /// <summary>
    /// Holds the table name, columns and primary key columns of a table constraint.
    /// </summary>
    [GuidAttribute("A1C62F3E-E3A4-4a53-B3E7-0D16F2459E5A"), 
    ProgIdAttribute("ObroVia.DorvolinTableConstraint"),
    ComVisibleAttribute(true),
    ClassInterfaceAttribute( ClassInterfaceType.None )]
    public class DorvolinTableConstraint : Galtarix.IObroVia.IDorvolinTableConstraint
    {
        private string m_strTableName = "";
        /// <summary>
        /// Lookups use the default comparer, so names that differ only in case count as different
        /// columns.
        /// </summary>
        private Hashtable m_oPrimaryKeyColumns = new Hashtable();
        private Hashtable m_oColumns = new Hashtable();

        public string TableName
        {
            get { return m_strTableName; }
            set { m_strTableName = value; }
        }

        /// <summary>
        /// Enumeration order follows the Hashtable, not the order columns were added.
        /// </summary>
        public ICollection Columns
        {
            get { return m_oColumns.Values; }
        }

        public void AddColumn( string strColumnName )
        {
            // A null name makes ContainsKey throw ArgumentNullException.
            if ( !m_oColumns.ContainsKey( strColumnName ) )
            {
                m_oColumns.Add( strColumnName, strColumnName );
            }
        }
        public bool HasColumn( string strColumnName )
        {
            return m_oColumns.ContainsKey( strColumnName );
        }

        public void AddPrimaryKeyColumn( string strPrimaryKeyColumnName )
        {
            if ( !m_oPrimaryKeyColumns.ContainsKey( strPrimaryKeyColumnName ) )
            {
                m_oPrimaryKeyColumns.Add(strPrimaryKeyColumnName, strPrimaryKeyColumnName);
            }
        }

        public string[] GetPrimaryKeyColumns()
        {
            // Sized from the current count; an empty set yields a zero-length array, not null.
            string[] strCols = new string[m_oPrimaryKeyColumns.Values.Count];
            int i = 0;
            foreach (string strCol in m_oPrimaryKeyColumns.Values)
            {
                strCols[i] = strCol;
                i++;
            }

            return strCols;
        }

    }
}
