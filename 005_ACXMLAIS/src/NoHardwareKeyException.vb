''' <summary>
''' Thrown when the capture application finds no hardware key for the licence (COM error &amp;H800A0019).
''' </summary>
Public Class NoHardwareKeyException
    Inherits Exception

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub
End Class
