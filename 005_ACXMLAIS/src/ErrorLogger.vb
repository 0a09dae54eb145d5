Imports Galtarix.ACXmlUtl
Imports Galtarix.AscentCaptureModule

''' <summary>
''' Represents the logger of errors and exceptions.
''' </summary>
''' <remarks></remarks>
Public Class ErrorLogger
    ''' <summary>
    ''' The ImportLogin passed to the constructor receives every logged error. This class does not
    ''' create it or release it.
    ''' </summary>
    Private m_oImportLogin As Galtarix.AscentCaptureModule.ImportLogin
    Private m_oErrorFormatter As ErrorFormatter

    ''' <summary>
    ''' Initializes the ErrorLogger with the specified ImportLogin object.
    ''' </summary>
    ''' <param name="oImportLogin">The ImportLog object associated with the production run.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal oImportLogin As Galtarix.AscentCaptureModule.ImportLogin)
        m_oImportLogin = oImportLogin
        m_oErrorFormatter = New ErrorFormatter
    End Sub

    ''' <summary>
    ''' Logs the error to the log file, given the error code.
    ''' </summary>
    ''' <param name="eErrorCode">The error code of the error to be logged and error message is formatted based on this error code.</param>
    ''' <remarks></remarks>
    Public Sub Log(ByVal eErrorCode As DorvolinAIErr)
        Dim strMessage As String = m_oErrorFormatter.Format(eErrorCode)
        ' Errors without an exception are logged with an empty stack trace.
        LogError(eErrorCode, strMessage, String.Empty)
    End Sub

    ''' <summary>
    ''' Logs the error to the log file, given the error code and parameter.
    ''' </summary>
    ''' <param name="eErrorCode">The error code of error to be logged.</param>
    ''' <param name="strParameter">The parameter to be used for replacing in the error message.</param>
    ''' <remarks></remarks>
    Public Sub Log(ByVal eErrorCode As DorvolinAIErr, ByVal strParameter As String)
        Dim strMessage As String = m_oErrorFormatter.Format(eErrorCode, strParameter)
        LogError(eErrorCode, strMessage, String.Empty)
    End Sub

    ''' <summary>
    ''' Logs the exceptions to the log file, given the exception object and error code.
    ''' </summary>
    ''' <param name="oException">The exception object.</param>
    ''' <param name="eErrorCode">The error code.</param>
    ''' <remarks></remarks>
    Public Sub Log(ByVal oException As Exception, ByVal eErrorCode As DorvolinAIErr)
        Dim strMessage As String = m_oErrorFormatter.Format(eErrorCode)
        LogException(oException, eErrorCode, strMessage)
    End Sub

    ''' <summary>
    ''' Logs the exceptions to the log file, given the exception object, error code and
    ''' parameter.
    ''' </summary>
    ''' <param name="oException">The exception object.</param>
    ''' <param name="eErrorCode">The error code.</param>
    ''' <param name="strParameter">The parameter.</param>
    ''' <returns>The error message.</returns>
    ''' <remarks></remarks>
    Public Function Log(ByVal oException As Exception, ByVal eErrorCode As DorvolinAIErr, ByVal strParameter As String) As String
        Dim strDescription As String = m_oErrorFormatter.Format(eErrorCode, strParameter)
        ' Returns the combined message so the caller can reuse the exact text that was logged.
        Return LogException(oException, eErrorCode, strDescription)
    End Function

    Private Function LogException(ByVal oException As Exception, ByVal eErrorCode As DorvolinAIErr, ByVal strDescription As String) As String
        ' For example, a description "Cannot read file" and an exception message "Access denied"
        ' give "Cannot read file [Access denied]".
        Dim strMessage As String = String.Format("{0} [{1}]", strDescription, oException.Message)
        LogError(eErrorCode, strMessage, oException.StackTrace)
        Return strMessage
    End Function

    Private Sub LogError(ByVal eErrorCode As DorvolinAIErr, ByVal strMessage As String, ByVal strStackTrace As String)
        ' Passes both the raw code and the same code plus 9000 that ErrorFormatter uses for its
        ' resource key, so code 16 is logged together with 9016.
        m_oImportLogin.LogError(eErrorCode, g_lErrorBase, g_lErrorBase + eErrorCode, strMessage, strStackTrace, 0)
    End Sub

End Class
