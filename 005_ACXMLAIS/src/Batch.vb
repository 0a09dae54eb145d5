Imports Galtarix.ACXmlUtl

''' <summary>
''' Wraps one Batch element. Every list property builds a new list of new wrappers on each call. A
''' missing container element gives an empty list, never Nothing.
''' </summary>
Friend Class clsBatchElement
    Inherits clsXmlAIElement

    ''' <summary>
    ''' Gets the Batch Class name from the animated batch.
    ''' </summary>
    ''' <value>The name of the animated batch's Batch Class.</value>
    ''' <returns>The name of the animated batch's Batch Class.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property BatchClassName() As String
        Get
            Return DataElement.StringAttribute("BatchClassName")
        End Get
    End Property

    ''' <summary>
    ''' Gets the Description from the animated batch.
    ''' </summary>
    ''' <value>The animated batch's Description.</value>
    ''' <returns>The animated batch's Description.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Description() As String
        Get
            Return DataElement.StringAttribute("Description")
        End Get
    End Property

    ''' <summary>
    ''' Gets a value indicating whether the animated batch has Priority.
    ''' </summary>
    ''' <value>Returns True if the animated batch has Priority else false.</value>
    ''' <returns>True if the animated batch has Priority else false.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PrioritySpecified() As Boolean
        Get
            Return DataElement.AttributeExists("Priority")
        End Get
    End Property

    ''' <summary>
    ''' Gets the Priority of the animated batch.
    ''' </summary>
    ''' <value>The animated batch's Priority.</value>
    ''' <returns>The animated batch's Priority.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Priority() As Integer
        Get
            ' Check PrioritySpecified first. This getter alone cannot tell a missing attribute
            ' from a stored value.
            Return DataElement.LongAttribute("Priority")
        End Get
    End Property

    ''' <summary>
    ''' Gets a value indicating whether the animated batch has EnableAutomaticSeparationAndFormID set.
    ''' </summary>
    ''' <value>Returns the EnableAutomaticSeparationAndFormID.</value>
    ''' <returns>The EnableAutomaticSeparationAndFormID</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EnableAutomaticSeparationAndFormID() As Boolean
        Get
            Return DataElement.BoolAttribute("EnableAutomaticSeparationAndFormID")
        End Get
    End Property

    ''' <summary>
    ''' Gets a value indicating whether the animated batch has Processed.
    ''' </summary>
    ''' <value>Returns the Processed.</value>
    ''' <returns>The Processed.</returns>
    ''' <remarks></remarks>
    Public Property Processed() As Boolean
        Set(value As Boolean)
            ' This is the only member here that writes into the underlying element; the rest only
            ' read.
            DataElement.BoolAttribute("Processed") = value
        End Set
        Get
            Return DataElement.BoolAttribute("Processed")
        End Get
    End Property

    ''' <summary>
    ''' Returns a value indicating whether the animated batch has a relative image file Path.
    ''' </summary>
    ''' <value>Status of the relative image file Path attribute.</value>
    ''' <returns>Status of the Relative image file path attribute.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RelativeImageFilePathSpecified() As Boolean
        Get
            Return DataElement.AttributeExists("RelativeImageFilePath")
        End Get
    End Property

    ''' <summary>
    ''' Gets the Relative Image File Path of an imported batch.
    ''' </summary>
    ''' <value>the image file path of an imported batch.</value>
    ''' <returns>a image file path of an imported batch.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property RelativeImageFilePath() As String
        Get
            Return DataElement.StringAttribute("RelativeImageFilePath")
        End Get
    End Property
    ''' <summary>
    ''' Gets the collection of the batch fields from an srb.
    ''' </summary>
    ''' <value>BatchField collection from the srb.</value>
    ''' <returns>the collection of the batchFields from srb.</returns>
    ''' <remarks>Added the condition to check the enumerator count before appending the
    ''' elements to the list.If there is no batchFields in the xml it throws an exception 
    ''' while getting the enumerator</remarks>
    Public ReadOnly Property BatchFields() As List(Of clsBatchFieldElement)
        Get
            Dim collBatchFields As New List(Of clsBatchFieldElement)
            ' A missing child is reported through IsNull on the returned element rather than as
            ' Nothing, so both checks below are needed to reach an empty list.
            Dim oBatchFields As DataElement = DataElement.FindChildElementByName("BatchFields")
            If Not oBatchFields.IsNull Then
                Dim collBatchFieldElements As List(Of DataElement) = oBatchFields.FindChildElementsByName("BatchField")
                If Not collBatchFieldElements Is Nothing Then


                    For Each batchFieldElement As DataElement In collBatchFieldElements
                        Dim oBatchField As New clsBatchFieldElement
                        oBatchField.DataElement = batchFieldElement
                        collBatchFields.Add(oBatchField)
                    Next
                End If

            End If

            Return collBatchFields
        End Get
    End Property
    ''' <summary>
    ''' Gets the collection of the ExpectedTotals from an srb.
    ''' </summary>
    ''' <value>ExpectectedBatchTotal collection from the srb.</value>
    ''' <returns>the collection of the ExpecetedBatchTotals from the srb.</returns>
    ''' <remarks>Added the condition to check the enumerator count before appending the
    ''' elements to the list </remarks>
    Public ReadOnly Property ExpectedBatchTotals() As List(Of clsExpBatchTotalElement)
        Get
            Dim collExpBatchTotals As New List(Of clsExpBatchTotalElement)
            Dim oExpBatchTotals As DataElement = DataElement.FindChildElementByName("ExpectedBatchTotals")
            If Not oExpBatchTotals.IsNull Then
                Dim collExpBatchTotElements As List(Of DataElement) = oExpBatchTotals.FindChildElementsByName("ExpectedBatchTotal")
                If Not collExpBatchTotElements Is Nothing Then


                    For Each expBatchTotElement As DataElement In collExpBatchTotElements
                        Dim oBatchTotal As New clsExpBatchTotalElement
                        oBatchTotal.DataElement = expBatchTotElement
                        collExpBatchTotals.Add(oBatchTotal)
                    Next
                End If
            End If

            Return collExpBatchTotals
        End Get
    End Property

    ''' <summary>
    ''' Gets the collection of the folders in a srb.
    ''' </summary>
    ''' <value>Folder collection from a srb.</value>
    ''' <returns>the Folders collection</returns>
    ''' <remarks>Added the condition to check the enumerator count before appending the
    ''' elements to the list </remarks>
    Public ReadOnly Property Folders() As List(Of clsFolderElement)
        Get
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

#Region "Documents"

    ''' <summary>
    ''' Gets collection of all the document in the batch.
    ''' </summary>
    ''' <value>document collection of a batch.</value>
    ''' <returns>the document collection of a batch.</returns>
    ''' <remarks>Added the condition to check the enumerator count before appending the
    ''' elements to the list </remarks>
    Public ReadOnly Property Documents() As List(Of clsDocumentElement)
        Get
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
    ''' Gets collection of the document in the batch that reside 
    ''' directly in the batch or the batch folders.
    ''' </summary>
    ''' <value>document collection of the batch folders.</value>
    ''' <returns>the document collection of batch folders.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DocumentPages() As List(Of clsPageElement)
        Get
            Dim collDocPages As New List(Of clsPageElement)

            ' Pages of documents placed directly under the batch come first in the result,
            ' followed by pages of documents inside folders. Loose batch pages from the Pages
            ' property are not included.
            Dim collDocumentPageElements As List(Of DataElement) = DataElement.FindChildElementsByName("Documents/Document/Pages/Page")
            AddPageElements(collDocPages, collDocumentPageElements)

            ' Covers documents held in folders. No IsNull or Nothing check is made on either path
            ' result before it is passed on.
            Dim collFolderPageElements As List(Of DataElement) = DataElement.FindChildElementsByName("Folders//Documents/Document/Pages/Page")
            AddPageElements(collDocPages, collFolderPageElements)

            Return collDocPages

        End Get
    End Property

    ''' <summary>
    ''' Appends to the caller's list in the order the elements were found. An empty source leaves
    ''' the list unchanged.
    ''' </summary>
    Private Sub AddPageElements(ByVal collPageElements As List(Of clsPageElement), ByVal collDataElements As List(Of DataElement))
        For Each pageElement As DataElement In collDataElements
            Dim oElement As New clsPageElement
            oElement.DataElement = pageElement
            collPageElements.Add(oElement)
        Next
    End Sub

#End Region

#Region "Batch Pages"
    ''' <summary>
    ''' Gets collection of the batch pages in a srb.
    ''' </summary>
    ''' <value>batch page collection of a batch.</value>
    ''' <returns>the batch page collection of a batch.</returns>
    ''' <remarks>Added the condition to check the enumerator count before appending the
    ''' elements to the list </remarks>
    Public ReadOnly Property Pages() As List(Of clsPageElement)
        Get
            Dim collPageElements As New List(Of clsPageElement)
            ' Only pages listed directly under the batch's own Pages element. Pages inside
            ' documents come from DocumentPages.
            Dim volBatchPages As DataElement = DataElement.FindChildElementByName("Pages")
            If Not volBatchPages.IsNull Then
                Dim collBatchPageElements As List(Of DataElement) = volBatchPages.FindChildElementsByName("Page")
                If Not collBatchPageElements Is Nothing Then
                    For Each pageElement As DataElement In collBatchPageElements
                        Dim oPageElement As New clsPageElement
                        oPageElement.DataElement = pageElement
                        collPageElements.Add(oPageElement)
                    Next
                End If
            End If

            Return collPageElements
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Gets a value indicating whether the animated batch has new 
    ''' EnableSingleDocProcessing.
    ''' </summary>
    ''' <value>an value EnableSingleDocProcessing</value>
    ''' <returns>the EnableSingleDocProcessing value </returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EnableSingleDocProcessing() As Boolean
        Get
            ' Read as a plain flag; there is no matching Specified check for this attribute.
            Return DataElement.BoolAttribute("EnableSingleDocProcessing")
        End Get
    End Property


End Class

''' <summary>
''' Name comes from clsXmlAIElement. This class adds only the Value attribute, read as a string.
''' </summary>
Friend Class clsBatchFieldElement
    Inherits clsXmlAIElement

    ''' <summary>
    ''' Gets the Value from an animated batch.
    ''' </summary>
    ''' <value>The value of the animated batch.</value>
    ''' <returns>The value of the animated batch field.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Value() As String
        Get
            Return DataElement.StringAttribute("Value")
        End Get
    End Property


End Class
