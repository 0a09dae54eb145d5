Imports Galtarix.ACXmlUtl

''' <summary>
''' Represents element that contains Folder Information of the animated batch.
''' </summary>
''' <remarks></remarks>
Friend Class clsFolderElement
    Inherits clsXmlAIElement
    ''' <summary>
    ''' Returns value indicating whether the Folder element has Class name.
    ''' </summary>
    ''' <value>Returns True if the folder element has Class name else false.</value>
    ''' <returns>True if the Folder element has Class name else false.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FolderClassSpecified() As Boolean
        Get
            ' Tells an absent FolderClassName apart from one that is present but empty.
            Return DataElement.AttributeExists("FolderClassName")
        End Get
    End Property


    ''' <summary>
    ''' Gets the Class name of the folder element of the animated batch.
    ''' </summary>
    ''' <value>The Class name of the folder of the animated batch.</value>
    ''' <returns>The Class name of the folder of the animated batch.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FolderClassName() As String
        Get
            Return DataElement.StringAttribute("FolderClassName")
        End Get
    End Property

    ''' <summary>
    ''' Gets the collection of the documents of the animated batch.
    ''' </summary>
    ''' <value>Gets the collection of the documents of the animated batch.</value>
    ''' <returns>Collection of the documents of the animated batch.</returns>
    ''' <remarks>Added the condition to check the enumerator count before appending the
    ''' elements to the list </remarks>
    Public ReadOnly Property Documents() As List(Of clsDocumentElement)
        Get
            ' Only documents directly in this folder. Documents in subfolders are reached through
            ' Folders, one level per call.
            Dim collDocElements As New List(Of clsDocumentElement)
            Dim vollDocument As DataElement = DataElement.FindChildElementByName("Documents")
            If Not vollDocument.IsNull Then
                Dim collDocumentElements As List(Of DataElement) = vollDocument.FindChildElementsByName("Document")
                If Not collDocumentElements Is Nothing Then
                    For Each docElement As DataElement In collDocumentElements
                        Dim oDocElement As New clsDocumentElement
                        oDocElement.DataElement = docElement
                        collDocElements.Add(oDocElement)
                    Next
                End If
            End If

            Return collDocElements
        End Get
    End Property


    ''' <summary>
    ''' Gets the collection of the IndexFields of the folder of the animated batch.
    ''' </summary>
    ''' <value>folder indexfields.</value>
    ''' <returns>the animated batch folder indexfields collection.</returns>
    ''' <remarks>Added the condition to check the enumerator count before appending the
    ''' elements to the list </remarks>
    Public ReadOnly Property IndexFields() As List(Of clsIndexFieldElement)
        Get
            ' Only this folder's own index fields, not those of its documents or subfolders.
            Dim collIndexFields As New List(Of clsIndexFieldElement)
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
    ''' Gets the collection of the sub folders of the animated batch.
    ''' </summary>
    ''' <value>The sub folders of the animated batch.</value>
    ''' <returns>the Folder collection.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Folders() As List(Of clsFolderElement)
        Get
            ' Returns one level of subfolders. Deeper nesting needs a repeated walk through each
            ' returned folder's Folders.
            Dim collFolderElements As New List(Of clsFolderElement)
            Dim oFolders As DataElement = DataElement.FindChildElementByName("Folders")
            If Not oFolders.IsNull Then
                Dim collFldrElements As List(Of DataElement) = oFolders.FindChildElementsByName("Folder")
                If Not collFldrElements Is Nothing Then


                    For Each folderElement As DataElement In collFldrElements
                        Dim oFolderElement As New clsFolderElement
                        oFolderElement.DataElement = folderElement
                        collFolderElements.Add(oFolderElement)
                    Next
                End If
            End If

            Return collFolderElements
        End Get
    End Property
End Class
