Imports Galtarix.ACXmlUtl

''' <summary>
''' Wraps one TableRow element. Its index fields are separate from the document-level IndexFields.
''' </summary>
Friend Class clsTableRowElement
    Inherits clsXmlAIElement
    ''' <summary>
    ''' Returns a collection of the Index Field  assigned to the Table Row .
    ''' </summary>
    ''' <value>An IndexField elements Collection.</value>
    ''' <returns>An IndexField elements Collection.</returns>
    ''' <remarks>Added the condition to check the enumerator count before appending the
    ''' elements to the list </remarks>
    Public ReadOnly Property IndexFields() As List(Of clsIndexFieldElement)
        Get
            Dim collIndexFields As New List(Of clsIndexFieldElement)
            ' Only IndexField elements directly under this row's IndexFields are returned. The
            ' list is empty when there are none.
            Dim volDocIndexFields As DataElement = DataElement.FindChildElementByName("IndexFields")
            If Not volDocIndexFields.IsNull Then
                Dim collIndexFieldElements As List(Of DataElement) = volDocIndexFields.FindChildElementsByName("IndexField")

                If Not collIndexFieldElements Is Nothing Then

                    For Each idxFldElement As DataElement In collIndexFieldElements
                        Dim oIndexField As New clsIndexFieldElement
                        oIndexField.DataElement = idxFldElement
                        collIndexFields.Add(oIndexField)
                    Next
                End If
            End If

            Return collIndexFields
        End Get
    End Property

End Class
