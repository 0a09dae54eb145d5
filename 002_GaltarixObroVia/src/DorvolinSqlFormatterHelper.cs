using Galtarix.IObroVia;

namespace Galtarix.ObroVia
{
	/// <summary>
	/// SQL literal forms shared by the engines (SQL Server's); engines derive to change them.
	/// </summary>
	public class DorvolinSqlFormatterHelper : IDorvolinSQLFormatterHelper
	{
		public virtual string DateFormat(string strDate)
		{
			return "'" + strDate + "'";
		}

		public virtual string ReplaceSingleQuotes(string strValue)
		{
			return strValue.Replace("'", "''");
		}

		public virtual string StringFormat(string strValue)
		{
			return "N'" + strValue + "'";
		}

		public virtual string BooleanFormat(bool bValue)
		{
			return bValue ? "1" : "0";
		}

		public virtual string FormatColumnName(string strColumnName)
		{
			return strColumnName;
		}
	}
}
