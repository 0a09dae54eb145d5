Imports Galtarix.AbsDB

''' <summary>
''' The program's session with the capture application: its administration session, opened with
''' the login, gives the published batch classes and the batch separator's patch code.
''' </summary>
Friend Class clsAbsSession
    Implements IDisposable

    Private m_oAdminSession As AbsAdminSession

    Public Sub New(ByVal oLogin As CAbsLogin)
        m_oAdminSession = oLogin.GetAdminSession()
    End Sub

    ''' <summary>
    ''' The patch code mask of the batch separator sheet; 0 when none is defined.
    ''' </summary>
    Public Function BatchSepCode() As Short
        Return m_oAdminSession.BatchSepPatchCode
    End Function

    Public Function GetPublishedBatchDefs() As AbsPublishedBatchDefs
        Return m_oAdminSession.GetPublishedBatchDefs()
    End Function

    ''' <summary>
    ''' The published batch class of that name, which must have that id.
    ''' </summary>
    Public Function GetBatchDef(ByVal BatchDefID As Integer, ByVal BatchDefName As String) As AbsBatchDef
        Dim oBatchDef As AbsBatchDef = GetPublishedBatchDefs().GetPublishedBatchDef(BatchDefName)
        If oBatchDef Is Nothing OrElse oBatchDef.BatchDefID <> BatchDefID Then
            Throw New ArgumentException(String.Format(My.Resources.strInvalidBatchClassName, BatchDefName))
        End If
        Return oBatchDef
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_oAdminSession = Nothing
    End Sub

End Class
