using System;
using Galtarix.IObroVia;

namespace Galtarix.ObroVia
{
	/// <summary>
	/// Exception of the database library; ErrorCode carries the ObroViaErrorEnum in its low word.
	/// </summary>
	public class ObroViaException : ApplicationException
	{
		private const int cm_nFacility = unchecked((int)0x80040000);

		private readonly string m_strStackTrace;

		public ObroViaException(ObroViaErrorEnum eError, string strMessage, string strSource, string strStackTrace)
			: base(strMessage)
		{
			m_strStackTrace = strStackTrace;
			Source = strSource;
			HResult = cm_nFacility | (int)eError;
		}

		public ObroViaException(ObroViaErrorEnum eError, string strMessage, Exception oInner)
			: base(strMessage, oInner)
		{
			HResult = cm_nFacility | (int)eError;
		}

		public int ErrorCode
		{
			get { return HResult; }
		}

		public override string StackTrace
		{
			get { return m_strStackTrace ?? base.StackTrace; }
		}

		internal static void Raise(ObroViaErrorEnum eError)
		{
			throw new ObroViaException(eError, eError.ToString(), null);
		}

		internal static void Raise(ObroViaErrorEnum eError, Exception oException)
		{
			Raise(eError, oException, null);
		}

		internal static void Raise(ObroViaErrorEnum eError, Exception oException, System.Data.IDbCommand oCommand)
		{
			string strMessage = eError + ": " + oException.Message;
			if (null != oCommand)
				strMessage += "\n(" + oCommand.CommandText + ")";
			throw new ObroViaException(eError, strMessage, oException);
		}
	}
}
