namespace Galtarix.ObroVia.Dbms.Oracle
{
	/// <summary>
	/// Oracle SQL literal forms: dates through TO_DATE in the library's date format.
	/// </summary>
	internal class FormatterHelper : Galtarix.ObroVia.DorvolinSqlFormatterHelper
	{
		public override string DateFormat(string strDate)
		{
			return "TO_DATE('" + strDate + "','YYYY-MM-DD HH24:MI:SS')";
		}
	}
}
