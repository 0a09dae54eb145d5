Imports System.Resources

''' <summary>
''' Represents the formatter for formatting the errors.
''' </summary>
''' <remarks></remarks>
Public Class ErrorFormatter

    ''' <summary>
    ''' Formats the error for the specified error code.
    ''' </summary>
    ''' <param name="eErrorCode">The error code to be formatted.</param>
    ''' <returns>The formatted error string.</returns>
    ''' <remarks></remarks>
    Public Function Format(ByVal eErrorCode As DorvolinAIErr) As String
        ' The resource key is "str" followed by the code plus 9000; for example, code 16 looks up
        ' "str9016". If no resource has that name, GetString returns Nothing.
        Dim strResourceString As String = "str" + (eErrorCode + g_lErrorBase).ToString()
        Return My.Resources.ResourceManager.GetString(strResourceString)
    End Function

    ''' <summary>
    ''' Formats the error for the specified error code and parameter.
    ''' </summary>
    ''' <param name="eErrorCode"></param>
    ''' <param name="strParameter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Format(ByVal eErrorCode As DorvolinAIErr, ByVal strParameter As String) As String
        Dim strError As String = Format(eErrorCode)
        ' The parameter fills the {0} placeholder. A message without a placeholder drops the
        ' parameter, and a Nothing message makes String.Format throw.
        Return String.Format(strError, strParameter)
    End Function
End Class
