''' <summary>
''' The message and inner exception go unchanged to the base Exception.
''' </summary>
Public Class FileOpenException
    Inherits Exception

    ''' <summary>
    ''' Initializes the FileOpenException with specified message.
    ''' </summary>
    ''' <param name="message">The string containing the message.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    ''' <summary>
    ''' Initializes the FileOpenException with the specified message and inner exception.
    ''' </summary>
    ''' <param name="message">The string containing the message.</param>
    ''' <param name="innerException">The string containing the inner exception.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub

    ''' <summary>
    ''' Initializes the serializable object data.
    ''' </summary>
    ''' <param name="info">The string containing serialized information.</param>
    ''' <param name="context">The context of streaming.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' This serialization constructor lets the exception be rebuilt from serialized data, for
        ' example when it crosses an application domain boundary.
        MyBase.New(info, context)
    End Sub
End Class
