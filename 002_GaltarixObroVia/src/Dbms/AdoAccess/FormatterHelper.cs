namespace Galtarix.ObroVia.Dbms.AdoAccess
{
	/// <summary>
	/// Jet SQL literal forms: dates between #, strings without the N prefix, True/False, [column].
	/// </summary>
	internal class FormatterHelper : Galtarix.ObroVia.DorvolinSqlFormatterHelper
	{
		public override string DateFormat(string strDate)
		{
			return "#" + strDate + "#";
		}

		public override string StringFormat(string strValue)
		{
			return "'" + strValue + "'";
		}

		public override string BooleanFormat(bool bValue)
		{
			return bValue ? "True" : "False";
		}

		public override string FormatColumnName(string strColumnName)
		{
			return "[" + strColumnName + "]";
		}
	}
}
