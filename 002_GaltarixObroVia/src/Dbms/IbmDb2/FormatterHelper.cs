using System;

namespace Galtarix.ObroVia.Dbms.IbmDb2
{
	/// <summary>
	/// DB2-specific SQL literal formatting.
	/// </summary>
	internal class FormatterHelper : Galtarix.ObroVia.DorvolinSqlFormatterHelper
	{
		public override string DateFormat(string strDate)
		{
			// The timestamp format contains microseconds.
			return string.Format(strDate.Length < 26 ? "'{0}.000000'" : "'{0}'", strDate);
		}	
		
		public override string ReplaceSingleQuotes(string strValue)
		{
			return strValue.Replace("'", "' || '''' || N'");
		}
	}
}
