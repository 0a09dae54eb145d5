Imports Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' A batch class in cboBatch: shows its name and carries its BatchDefID as the item data that
''' GetItemData returns.
''' </summary>
Friend Class BatchClassComboBoxItem
    Inherits ListBoxItem

    Public ReadOnly LastPublished As String

    Public Sub New(ByVal strName As String, ByVal nBatchDefID As Integer, ByVal strLastPublished As String)
        MyBase.New(strName, nBatchDefID)
        LastPublished = strLastPublished
    End Sub
End Class

''' <summary>
''' A form type of a document class in cboForm, or an entry with a text only (none, all forms).
''' </summary>
Friend Class FormClassComboBoxItem

    Public ReadOnly DocumentClass As String
    Public ReadOnly FormType As String
    Private ReadOnly m_strText As String

    Public Sub New(ByVal strText As String)
        m_strText = strText
    End Sub

    Public Sub New(ByVal strDocumentClass As String, ByVal strFormType As String)
        DocumentClass = strDocumentClass
        FormType = strFormType
        m_strText = strFormType
    End Sub

    Public Overrides Function ToString() As String
        Return m_strText
    End Function
End Class
