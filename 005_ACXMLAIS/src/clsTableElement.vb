Imports Galtarix.ACXmlUtl

''' <summary>
''' Wraps one Table element. Its rows come from TableRows/TableRow, and each row holds its own
''' IndexFields.
''' </summary>
Friend Class clsTableElement
    Inherits clsXmlAIElement
    ''' <summary>
    ''' Returns a collection of Table Rows  assigned to the Table.
    ''' </summary>
    ''' <value>the Table Rows elements Collection.</value>
    ''' <returns>the Table Rows elements Collection.</returns>
    ''' <remarks>Added the condition to check the enumerator count before appending the
    ''' elements to the list </remarks>
    Public ReadOnly Property TableRows() As List(Of clsTableRowElement)
        Get
            Dim collTableRows As New List(Of clsTableRowElement)
            ' Returns an empty list, not Nothing, when TableRows or its rows are missing.
            Dim vollTableRows As DataElement = DataElement.FindChildElementByName("TableRows")
            If Not vollTableRows.IsNull Then
                Dim collTableRowElements As List(Of DataElement) = vollTableRows.FindChildElementsByName("TableRow")
                If Not collTableRowElements Is Nothing Then


                    For Each tableRowElement As DataElement In collTableRowElements
                        Dim oTableRowElement As New clsTableRowElement
                        oTableRowElement.DataElement = tableRowElement
                        collTableRows.Add(oTableRowElement)
                    Next
                End If
            End If


            Return collTableRows
        End Get
    End Property
End Class
