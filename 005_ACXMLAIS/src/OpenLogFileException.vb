''' <summary>
''' Thrown when the log file cannot be opened or created.
''' </summary>
Public Class OpenLogFileException
    Inherits Exception

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class
