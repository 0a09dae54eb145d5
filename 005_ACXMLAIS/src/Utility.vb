Imports System.Runtime.InteropServices

Public Module Utility

    ''' <summary>
    ''' Releases a COM object completely and clears the reference. An object that is not a COM object
    ''' is only let go.
    ''' </summary>
    Public Sub FinalReleaseComObject(Of T As Class)(ByRef oObject As T)
        If oObject IsNot Nothing AndAlso Marshal.IsComObject(oObject) Then
            Marshal.FinalReleaseComObject(oObject)
        End If
        oObject = Nothing
    End Sub

End Module
