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
			string strNewDate = string.Format(strDate.Length < 26 ? "'{0}.000000'" : "'{0}'", strDate);

			return( strNewDate );
		}	
		
		public override string ReplaceSingleQuotes(string strValue)
		{
			string strNewValue = strValue.Replace("'", "' || '''' || N'");
			return( strNewValue );
		}
	}
}
