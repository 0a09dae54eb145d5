Imports Galtarix.ACXmlUtl

''' <summary>
''' Wraps one Document element. Its lists cover only the document's direct Pages, IndexFields and
''' Tables children, and each is rebuilt on every call.
''' </summary>
Friend Class clsDocumentElement
    Inherits clsXmlAIElement
    ''' <summary>
    ''' Returns status of the FormTypeName attribute.
    ''' </summary>
    ''' <value>Status of the document formtypeName attribute.</value>
    ''' <returns>Status of the document formtypeName attribute</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FormTypeSpecified() As Boolean
        Get
            ' Lets callers tell an absent FormTypeName apart from one that is present but empty,
            ' which FormTypeName alone cannot show.
            Return DataElement.AttributeExists("FormTypeName")
        End Get
    End Property

    ''' <summary>
    ''' Gets the Form Type Name of a document.
    ''' </summary>
    ''' <value>the Form Type Name of a document.</value>
    ''' <returns>Form Type Name of a document.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FormTypeName() As String
        Get
            Return DataElement.StringAttribute("FormTypeName")
        End Get
    End Property

    ''' <summary>
    ''' Gets the collection of the pages in a document.
    ''' </summary>
    ''' <value>the page collection in a document.</value>
    ''' <returns>the page collection in a document.</returns>
    ''' <remarks>Added the condition to check the enumerator count before appending the
    ''' elements to the list </remarks>
    Public ReadOnly Property Pages() As List(Of clsPageElement)
        Get
            Dim collPageElements As New List(Of clsPageElement)
            ' Returns an empty list, never Nothing, when the Pages element or its Page children
            ' are missing.
            Dim vollDocPages As DataElement = DataElement.FindChildElementByName("Pages")
            If Not vollDocPages.IsNull Then
                Dim collDocPageElements As List(Of DataElement) = vollDocPages.FindChildElementsByName("Page")
                If Not collDocPageElements Is Nothing Then


                    For Each pageElement As DataElement In collDocPageElements
                        Dim oPageElement As New clsPageElement
                        oPageElement.DataElement = pageElement

                        collPageElements.Add(oPageElement)

                    Next
                End If
            End If

            Return collPageElements
        End Get
    End Property

    ''' <summary>
    ''' Gets the collection of the indexfields of a document.
    ''' </summary>
    ''' <value>collection of indexfields in a document.</value>
    ''' <returns>the collection of indexfields in a document.</returns>
    ''' <remarks>Added the condition to check the enumerator count before appending the
    ''' elements to the list </remarks>
    Public ReadOnly Property IndexFields() As List(Of clsIndexFieldElement)
        Get
            Dim collIndexFields As New List(Of clsIndexFieldElement)
            ' Only the document-level index fields. Fields inside table rows are reached through
            ' Tables, then TableRows, then IndexFields.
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
    ''' <summary>
    ''' Gets the collection of the tables of a document.
    ''' </summary>
    ''' <value>collection of tables in a document.</value>
    ''' <returns>the collection of tables in a document.</returns>
    ''' <remarks>Added the condition to check the enumerator count before appending the
    ''' elements to the list </remarks>
    Public ReadOnly Property Tables() As List(Of clsTableElement)
        Get
            Dim collTables As New List(Of clsTableElement)
            ' Each call wraps the found Table elements again, so wrappers from separate calls are
            ' different objects.
            Dim vollTableElements As DataElement = DataElement.FindChildElementByName("Tables")
            If Not vollTableElements.IsNull Then
                Dim collTableElements As List(Of DataElement) = vollTableElements.FindChildElementsByName("Table")
                If Not collTableElements Is Nothing Then

                    For Each tableElement As DataElement In collTableElements
                        Dim oTableElement As New clsTableElement
                        oTableElement.DataElement = tableElement
                        collTables.Add(oTableElement)
                    Next
                End If
            End If

            Return collTables
        End Get
    End Property


End Class
