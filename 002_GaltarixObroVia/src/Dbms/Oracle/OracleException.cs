/*
 * Turns exceptions from the Oracle data access layer into ObroVia errors and throws them. The
 * Raise overloads funnel into the four-argument Raise. That method rethrows an ObroViaException
 * unchanged; for any other exception it maps the error text to an error code, builds a message,
 * logs it as a deadlock when the exception matches, and throws a new OracleException. The error
 * text comes from the driver's error number through reflection, or from the exception message when
 * that lookup fails.
 */
using System;
using Galtarix.ObroVia;
using Galtarix.ASBU;
using Galtarix.ASBU.Xml;

namespace Galtarix.ObroVia.Dbms.Oracle
{
	/// <summary>
	/// Exception thrown for Oracle data access errors.
	/// </summary>
	internal class OracleException : ObroViaException
	{
		/// <summary>
		/// Passes the source and stack trace of the original exception to the base, so the new
		/// exception points at where the driver failed, not at Raise.
		/// </summary>
		public OracleException(IObroVia.ObroViaErrorEnum eError, string strMessage, string strSource, string strStackTrace) 
			: base( eError, strMessage, strSource, strStackTrace )
		{
		}

		/// <summary>
		/// Raise a OracleException exception based on an underlying exception.
		/// </summary>
		/// <param name="oException">Underlying exception.</param>
		internal static new void Raise( IObroVia.ObroViaErrorEnum eObroViaErrorEnum, Exception oException )
		{
			// The "new" modifier hides the base class's Raise with this signature. With no
			// connection and no command, the message gets no command text.
			Raise( eObroViaErrorEnum, oException, null, null );
		}

		/// <summary>
		/// Raise a OracleException exception based on an underlying exception.
		/// </summary>
		/// <param name="oException">Underlying exception.</param>
		/// <param name="oCommand">The command that raised the exception.</param>
		internal static void Raise( IObroVia.ObroViaErrorEnum eObroViaErrorEnum, Exception oException, 
			System.Data.IDbCommand oCommand )
		{
			// With a null connection, only the command text is added to the message.
			Raise( eObroViaErrorEnum, oException, null, oCommand );
		}

		/// <summary>
		/// Raise a OracleException exception unless it is a network IO error - 3566.
		/// </summary>
		/// <param name="oException">Underlying exception.</param>
		internal static void RaiseIfNotNetworkIOError( IObroVia.ObroViaErrorEnum eObroViaErrorEnum, Exception oException )
		{
			// The mapping runs here only to decide whether to throw. Raise runs it again on the
			// same exception and gets the same result.
			IObroVia.ObroViaErrorEnum eActualError = GetObroViaErrorEnum(oException, eObroViaErrorEnum);
			// A failure that maps to CANTCONTACTSERVER returns quietly; every other failure leaves
			// through Raise.
			if( eActualError != IObroVia.ObroViaErrorEnum.DORVOLIN_DBERR_CANTCONTACTSERVER )
			{
				Raise( eObroViaErrorEnum, oException );
			}
		}

		/// <summary>
		/// Raise a OracleException exception based on an underlying exception.
		/// </summary>
		/// <param name="oException">Underlying exception.</param>
		/// <param name="oConnection">Connection that raised the exception.</param>
		/// <param name="oCommand">The command that raised the exception.</param>
		internal static void Raise( IObroVia.ObroViaErrorEnum eObroViaErrorEnum, Exception oException, 
			IObroVia.IDorvolinConnection oConnection, System.Data.IDbCommand oCommand )
		{
			// Pass along DORVOLIN-specific exceptions unchanged.
			if( oException is ObroViaException )
				throw oException;

			// Every path after the ObroViaException check ends in a throw, so callers never
			// continue past Raise.
			IObroVia.ObroViaErrorEnum eActualError = GetObroViaErrorEnum(oException, eObroViaErrorEnum);
			string strErrorMessage = BuildErrorMessage(eActualError, oException, oConnection, oCommand);
			// Logging happens before the throw, with the full built message.
			LogDeadlockError(oException, strErrorMessage);				
			throw new OracleException(eActualError, strErrorMessage, oException.Source, oException.StackTrace);
		}		

		/// <summary>
		/// Translate the Oracle error number to a KDB error number.
		/// </summary>
		private static IObroVia.ObroViaErrorEnum GetObroViaErrorEnum(Exception oException, IObroVia.ObroViaErrorEnum eDefaultError)
		{
			// The codes are matched as substrings of this text, so a message that mentions several
			// codes gets the category of the first group checked in the chain.
			string strErrorString;

			try
			{
				// The reflected text has the form "ORA-nnnnn:". Any failure in the reflection
				// chain throws and lands in the catch.
				strErrorString = ReflectErrorString(oException);
			}
			catch
			{
				// The fallback searches the driver's full message text for the same code strings.
				strErrorString = oException.Message;
			}
			// The first matching branch wins, so the order of the groups decides the category when
			// a text contains codes from more than one group.
			if( ( strErrorString.IndexOf("ORA-00001") >= 0 ) || ( strErrorString.IndexOf("ORA-00955") >= 0 ) ||
				( strErrorString.IndexOf("ORA-00957") >= 0 ) || ( strErrorString.IndexOf("ORA-01408") >= 0 ) ||
				( strErrorString.IndexOf("ORA-01430") >= 0 ) || ( strErrorString.IndexOf("ORA-01433") >= 0 ) ||
				( strErrorString.IndexOf("ORA-01452") >= 0 ) || ( strErrorString.IndexOf("ORA-01471") >= 0 ) ||
				( strErrorString.IndexOf("ORA-01700") >= 0 ) || ( strErrorString.IndexOf("ORA-01711") >= 0 ) ||
				( strErrorString.IndexOf("ORA-01810") >= 0 ) || ( strErrorString.IndexOf("ORA-02011") >= 0 ) )
			{
				return IObroVia.ObroViaErrorEnum.DORVOLIN_DBERR_DUPLICATEOBJECT;
			}
			else if( strErrorString.IndexOf("ORA-1017") >= 0 )
			{
				return IObroVia.ObroViaErrorEnum.DORVOLIN_DBERR_BADUSERNAMEORPASSWORD;
			}
			else if( ( strErrorString.IndexOf("ORA-00051") >= 0 ) || ( strErrorString.IndexOf("ORA-00054") >= 0 ) || 
				( strErrorString.IndexOf("ORA-00057") >= 0 ) || ( strErrorString.IndexOf("ORA-00060") >= 0 ) )
			{
				return IObroVia.ObroViaErrorEnum.DORVOLIN_DBERR_DEADLOCK;
			}
			else if( ( strErrorString.IndexOf("ORA-01400") >= 0 ) || ( strErrorString.IndexOf("ORA-01401") >= 0 ) || 
				( strErrorString.IndexOf("ORA-01402") >= 0 ) || ( strErrorString.IndexOf("ORA-01407") >= 0 ) || 
				( strErrorString.IndexOf("ORA-01438") >= 0 ) || ( strErrorString.IndexOf("ORA-02290") >= 0 ) || 
				( strErrorString.IndexOf("ORA-02291") >= 0 ) || ( strErrorString.IndexOf("ORA-02292") >= 0 ) ||
				( strErrorString.IndexOf("ORA-02293") >= 0 ) )
			{
				return IObroVia.ObroViaErrorEnum.DORVOLIN_DBERR_CONSTRAINTBROKEN;
			}
			else if( ( strErrorString.IndexOf("ORA-00018") >= 0 ) || ( strErrorString.IndexOf("ORA-00020") >= 0 ) ||
				( strErrorString.IndexOf("ORA-00028") >= 0 ) || ( strErrorString.IndexOf("ORA-00107") >= 0 ) ||
				( strErrorString.IndexOf("ORA-01013") >= 0 ) || ( strErrorString.IndexOf("ORA-01014") >= 0 ) ||
				( strErrorString.IndexOf("ORA-1033:") >= 0 ) || ( strErrorString.IndexOf("ORA-01033") >= 0 ) ||
				( strErrorString.IndexOf("ORA-01034") >= 0 ) || ( strErrorString.IndexOf("ORA-01035") >= 0 ) ||
				( strErrorString.IndexOf("ORA-01089") >= 0 ) || ( strErrorString.IndexOf("ORA-01092") >= 0 ) ||
				( strErrorString.IndexOf("ORA-03113") >= 0 ) || ( strErrorString.IndexOf("ORA-03114") >= 0 ) ||
				( strErrorString.IndexOf("ORA-03135") >= 0 ) || ( strErrorString.IndexOf("ORA-12152") >= 0 ) ||
				( strErrorString.IndexOf("ORA-12154") >= 0 ) || ( strErrorString.IndexOf("ORA-12170") >= 0 ) ||
				( strErrorString.IndexOf("ORA-12514") >= 0 ) || ( strErrorString.IndexOf("ORA-12516") >= 0 ) ||
				( strErrorString.IndexOf("ORA-12520") >= 0 ) || ( strErrorString.IndexOf("ORA-12528") >= 0 ) ||
				( strErrorString.IndexOf("ORA-12537") >= 0 ) || ( strErrorString.IndexOf("ORA-12545") >= 0 ) ||
				( strErrorString.IndexOf("ORA-12571") >= 0 ) || ( strErrorString.IndexOf(
									Errors.OracleConnectionRequestTimeout, StringComparison.InvariantCultureIgnoreCase) >= 0 ) ||
				( strErrorString.IndexOf("ORA--1000:") >= 0 ))
			{
				// The timeout text from Errors.OracleConnectionRequestTimeout is the only pattern
				// matched without regard to case; all ORA patterns are matched with the default
				// IndexOf comparison.
				return IObroVia.ObroViaErrorEnum.DORVOLIN_DBERR_CANTCONTACTSERVER;
			}
			else if( ( strErrorString.IndexOf("ORA-00034") >= 0 ) || ( strErrorString.IndexOf("ORA-01031") >= 0 ) ||
				( strErrorString.IndexOf("ORA-01039") >= 0 ) )
			{
				return IObroVia.ObroViaErrorEnum.DORVOLIN_DBERR_NOTAUTHORIZED;
			}
			else if( ( strErrorString.IndexOf("ORA-00942") >= 0 ) || ( strErrorString.IndexOf("ORA-01418") >= 0 ) ||
				( strErrorString.IndexOf("ORA-01432") >= 0 ) || ( strErrorString.IndexOf("ORA-01434") >= 0 ) ||
				( strErrorString.IndexOf("ORA-01435") >= 0 ) || ( strErrorString.IndexOf("ORA-01918") >= 0 ) ||
				( strErrorString.IndexOf("ORA-02270") >= 0 ) || ( strErrorString.IndexOf("ORA-02444") >= 0 ) ||
				( strErrorString.IndexOf("ORA-06508") >= 0 ) || ( strErrorString.IndexOf("ORA-06564") >= 0 ) ||
				( strErrorString.IndexOf("ORA-08002") >= 0 ) || ( strErrorString.IndexOf("ORA-08103") >= 0 ) )
			{
				return IObroVia.ObroViaErrorEnum.DORVOLIN_DBERR_OBJECTNOTFOUND;
			}
			else if( ( strErrorString.IndexOf("ORA-04092") >= 0 ) )
			{
				return IObroVia.ObroViaErrorEnum.DORVOLIN_DBERR_OBJECTLOCKED;
			}
			else if( ( strErrorString.IndexOf("ORA-01001") >= 0 ) || ( strErrorString.IndexOf("ORA-01002") >= 0 ) ||
				( strErrorString.IndexOf("ORA-01023") >= 0 ) )
			{
				return IObroVia.ObroViaErrorEnum.DORVOLIN_DBERR_NORESULTSET;
			}			
			else if( ( strErrorString.IndexOf("ORA-01779") >= 0 ) )
			{
				return IObroVia.ObroViaErrorEnum.DORVOLIN_DBERR_BADWHERECLAUSE;
			}			
			else if( ( strErrorString.IndexOf("ORA-01424") >= 0 ) || ( strErrorString.IndexOf("ORA-01425") >= 0 ) )
			{
				return IObroVia.ObroViaErrorEnum.DORVOLIN_DBERR_MULTIPLEROWS;
			}			
			else if( ( strErrorString.IndexOf("ORA-01109") >= 0 ) )
			{
				return IObroVia.ObroViaErrorEnum.DORVOLIN_DBERR_NOTOPENED;
			}			
			else if( ( strErrorString.IndexOf("ORA-01453") >= 0 ) )
			{
				return IObroVia.ObroViaErrorEnum.DORVOLIN_DBERR_TRANSACTIONNOTSTARTED;
			}			
			else if( ( strErrorString.IndexOf("ORA-06550") >= 0 ) && (oException.Message.IndexOf( "PLS-00123" ) >= 0 ) )
			{
				// This test must stay ahead of the BADSQL group, which also lists ORA-06550.
				// PLS-00123 is looked for in oException.Message, because the reflected text holds
				// only the ORA number.
				return IObroVia.ObroViaErrorEnum.KVS_DBERR_STACK_OVERFLOW;
			}			
			else if( ( strErrorString.IndexOf("ORA-00401") >= 0 ) || ( strErrorString.IndexOf("ORA-00909") >= 0 ) ||
				( strErrorString.IndexOf("ORA-00919") >= 0 ) || ( strErrorString.IndexOf("ORA-00932") >= 0 ) ||
				( strErrorString.IndexOf("ORA-00938") >= 0 ) || ( strErrorString.IndexOf("ORA-00939") >= 0 ) ||
				( strErrorString.IndexOf("ORA-00972") >= 0 ) || ( strErrorString.IndexOf("ORA-01006") >= 0 ) ||
				( strErrorString.IndexOf("ORA-01008") >= 0 ) || ( strErrorString.IndexOf("ORA-01428") >= 0 ) ||
				( strErrorString.IndexOf("ORA-04088") >= 0 ) || ( strErrorString.IndexOf("ORA-04091") >= 0 ) ||
				( strErrorString.IndexOf("ORA-04098") >= 0 ) || ( strErrorString.IndexOf("ORA-06502") >= 0 ) ||
				( strErrorString.IndexOf("ORA-06503") >= 0 ) || ( strErrorString.IndexOf("ORA-06510") >= 0 ) ||
				( strErrorString.IndexOf("ORA-06512") >= 0 ) || ( strErrorString.IndexOf("ORA-06514") >= 0 ) ||
				( strErrorString.IndexOf("ORA-06515") >= 0 ) || ( strErrorString.IndexOf("ORA-06550") >= 0 ) ||
				( strErrorString.IndexOf("ORA-06572") >= 0 ) || ( strErrorString.IndexOf("ORA-06575") >= 0 ) )
			{
				return IObroVia.ObroViaErrorEnum.DORVOLIN_DBERR_BADSQL;
			}			

			// When no pattern matches, the caller's error code is kept.
			return eDefaultError;
		}

		/// <summary>
		/// Build a KDB error message.
		/// </summary>
		/// <param name="eObroViaErrorEnum">KDB error number.</param>
		/// <param name="oException">Underlying exception.</param>
		/// <param name="oConnection">Connection object.</param>
		/// <param name="oCommand">Command object.</param>
		/// <returns>Combined error message.</returns>
		private static string BuildErrorMessage(IObroVia.ObroViaErrorEnum eObroViaErrorEnum, Exception oException, 
			IObroVia.IDorvolinConnection oConnection, System.Data.IDbCommand oCommand)
		{
			// For example, a SqlException with number 50000 and message "X" gives "X (50000) ".
			// With a command, "\n(Line: n) \n(SELECT ...)" is added to it.
			string strMessage = oException.Message;
			if( oException is System.Data.SqlClient.SqlException )
				strMessage += " (" + ((System.Data.SqlClient.SqlException)oException).Number + ") ";
			else if( oException is Galtarix.ASBU.Error.DorvolinException )
				strMessage += " (" + ((Galtarix.ASBU.Error.DorvolinException)oException).Error + ") ";
				
			// The command text is added only when a command was passed; the connection argument
			// adds nothing to the message.
			if( null != oCommand )
			{			
				if( oException is System.Data.SqlClient.SqlException )
					strMessage += "\n(Line: " + ((System.Data.SqlClient.SqlException)oException).LineNumber + ") ";
				
				strMessage += "\n(" + oCommand.CommandText + ")";
			}

			return strMessage;
		}

		private static void LogDeadlockError( Exception oException, string strMessage )
		{
			// Only a SqlException with number 1205 is logged. Logging also needs LogDeadLockErrors
			// to be set in a DorvolinConfig, which is built fresh with the activation password on
			// each call.
			if( oException is System.Data.SqlClient.SqlException )
			{
				System.Data.SqlClient.SqlException oSqlException = (System.Data.SqlClient.SqlException)oException;
				if (oSqlException.Number == 1205) 
				{
					DorvolinConfig oConfig = new DorvolinConfig( DorvolinConfig.ActivationPassword );
					if (oConfig.LogDeadLockErrors) 
					{
						DorvolinWorkspace oWorkspace = new DorvolinWorkspace( );
						// Logs the exception source, the number 1205 and the built message through
						// a new workspace; the other numeric and string arguments are fixed at 0
						// and "".
						oWorkspace.LogError( oException.Source, 0, 0, 1205, 0, 0, strMessage, "", "" );
					}
				}
			}
		}		

		private static string ReflectErrorString(Exception oException) 
		{
			// The known customer-reported errors in this area don't include any more information
			// than the oException.Message string - but with different versions of the
			// managed-code Oracle client library, in the future, it may be possible (on localized
			// installs) that vital information is in a native-code Oracle error string
			// available via the .Errors Item; use Reflection to retrieve the property.

			System.Type oSystemType = oException.GetType();
			// The Errors property, the int indexer "Item" and Number are all looked up by name. If
			// any of them is missing, GetProperty returns null and the next call throws, which
			// sends the caller to its Message fallback.
			System.Reflection.PropertyInfo oOracleErrorsPropertyInfo = oSystemType.GetProperty("Errors", new Type[0]);
			object oErrorsCollectionAsObject = oOracleErrorsPropertyInfo.GetValue(oException, null);
			System.Type oErrorsCollectionType = oErrorsCollectionAsObject.GetType();
			System.Reflection.PropertyInfo oIndexerIntPropertyInfo = oErrorsCollectionType.GetProperty("Item", new Type[]{ typeof(int) });
			// Only the first entry of the errors collection is read; an empty collection throws
			// here.
			object oOracleError = oIndexerIntPropertyInfo.GetValue(oErrorsCollectionAsObject, new object[]{ 0 });
			Type oOracleErrorType = oOracleError.GetType();
			System.Reflection.PropertyInfo oNumberProperty = oOracleErrorType.GetProperty("Number");
			object oNumericPropertyResult = oNumberProperty.GetValue(oOracleError, null);
			int nOracleErrorNumber = (int)oNumericPropertyResult;
			// Pads the number to five digits and adds a colon; for example, Number 942 gives
			// "ORA-00942:".
			return "ORA-" + string.Format("{0:00000}:", nOracleErrorNumber);
		}
	}
}
