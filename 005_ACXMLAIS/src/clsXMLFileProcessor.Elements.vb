Imports System.Runtime.InteropServices
Imports Galtarix.AscentCaptureModule

' The processing of one batch element and of the elements within it.
Partial Public Class clsXMLFileProcessor

    ''' <summary>
    ''' The command line that PreProcessCommandLine reads: the program's own unless set before.
    ''' </summary>
    Public Property Command As String = Interaction.Command()

    ''' <summary>
    ''' False when the command line made no login: /install, /uninstall, /modify and /stop belong to
    ''' the service and process no files.
    ''' </summary>
    Public ReadOnly Property LoginMade As Boolean
        Get
            Return m_oImportLogin IsNot Nothing
        End Get
    End Property

    ''' <summary>True when the command line asks for polling.</summary>
    Public ReadOnly Property Polling As Boolean
        Get
            Return m_bPoll
        End Get
    End Property

    ''' <summary>
    ''' Imports one batch element: the batch of its batch class with its description, priority, batch
    ''' fields and expected totals, then its documents, its folders and its loose pages, and closes it.
    ''' Errors of ours are recorded on their element where they are raised; any other error is logged
    ''' here as a system error. The batch element gets the error, and the batch is deleted when batches
    ''' are deleted on error, else closed with what it has. A batch already processed is passed over.
    ''' </summary>
    Private Sub BatchProcess(ByVal oBatchElement As clsBatchElement)
        oBatchElement.ResetErrorInfo()
        If oBatchElement.Processed Then Exit Sub
        FireProcessingBatch(oBatchElement.Name, oBatchElement.BatchClassName)
        If m_oApp Is Nothing Then
            ' The login failed and was recorded for the file.
            InternalElementErrorProcess(DorvolinAIErr.DorvolinAIErrUserNotPriv, oBatchElement, m_strUserID)
            Exit Sub
        End If
        m_lDocumentCounter = 0
        Try
            Try
                m_oBatch = m_oApp.CreateBatch(oBatchElement.BatchClassName, oBatchElement.Name)
            Catch ex As COMException
                Dim eError As DorvolinAIErr
                Dim strParameter As String = oBatchElement.Name
                Select Case ex.ErrorCode And &HFFFF
                    Case 2131
                        eError = DorvolinAIErr.DorvolinAIErrNoBatchClass
                        strParameter = oBatchElement.BatchClassName
                    Case 2132
                        eError = DorvolinAIErr.DorvolinAIErrDupBatchName
                    Case 2133
                        eError = DorvolinAIErr.DorvolinAIErrBadBatchName
                    Case Else
                        Throw
                End Select
                ErrorThrow(eError, InternalElementErrorProcess(eError, oBatchElement, strParameter))
            End Try

            ' A batch class with a single form type or folder class gives it to documents or folders
            ' that name none.
            m_oDefaultFormType = Nothing
            m_oDefaultFolderClass = Nothing
            If m_oBatch.FormTypes.Count = 1 Then m_oDefaultFormType = m_oBatch.FormTypes.Item(1)
            If m_oBatch.FolderClasses.Count = 1 Then m_oDefaultFolderClass = m_oBatch.FolderClasses.Item(1)
            m_oBatch.SingleDocProcessing = oBatchElement.EnableSingleDocProcessing

            If oBatchElement.Description <> "" Then
                Try
                    m_oBatch.Description = oBatchElement.Description
                Catch ex As COMException
                    ElementErrorProcess(DorvolinAIErr.DorvolinAIErrBadBatchDesc, oBatchElement, oBatchElement.Description)
                End Try
            End If
            If oBatchElement.PrioritySpecified Then
                Try
                    m_oBatch.Priority = oBatchElement.Priority
                Catch ex As COMException
                    ElementErrorProcess(DorvolinAIErr.DorvolinAIErrBadPriority, oBatchElement, CStr(oBatchElement.Priority))
                End Try
            End If

            For Each oBatchFieldElement As clsBatchFieldElement In oBatchElement.BatchFields
                oBatchFieldElement.ResetErrorInfo()
                FieldValueProcess(m_oBatch.BatchFields, oBatchFieldElement, oBatchFieldElement.Name, oBatchFieldElement.Value)
            Next
            For Each oBatchField As IndexField In m_oBatch.BatchFields
                If oBatchField.Required And oBatchField.Value = "" Then
                    ElementErrorProcess(DorvolinAIErr.DorvolinAIErrReqBatchField, oBatchElement, oBatchField.Name)
                End If
            Next

            ExpectedBatchTotalsProcess(oBatchElement.ExpectedBatchTotals)

            ' A RelativeImageFilePath is taken from the XML file's folder.
            Dim strXmlFolder As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(m_strXMLFileName))
            m_oFileCache.ExtractFilesFromBatch(strXmlFolder, oBatchElement)
            m_oFileCache.CacheLoosePages(m_oBatch)
            ' In single-document processing the cache maps no pages back to files: the loose pages it
            ' imported stay as they are, and only when it imported none are they taken file by file.
            Dim bLoosePagesImported As Boolean = m_oBatch.SingleDocProcessing And m_oBatch.LoosePageCount > 0
            ' In the order of the cache: documents of the batch, then of its folders, then loose pages.
            DocumentsProcess(oBatchElement.Documents)
            FoldersProcess(oBatchElement.Folders)
            If Not bLoosePagesImported Then PagesProcess(oBatchElement.Pages, False)

            Dim lPages As Integer = m_oBatch.LoosePageCount
            For Each oDocument As Document In m_oBatch.Documents
                lPages += oDocument.PageCount
            Next
            If lPages = 0 Then
                ElementErrorProcess(DorvolinAIErr.DorvolinAIErrNoPages, oBatchElement, oBatchElement.Name)
            End If

            m_oBatch.Close()
            oBatchElement.Processed = True
            m_bBatchProcessed = True
            m_bClosedABatch = True
        Catch ex As Exception
            Dim lError As Integer = Err.Number
            If IsOurException(lError) Then
                oBatchElement.SetErrorInfo(lError - g_lErrorBase, Err.Description)
            Else
                oBatchElement.SetErrorInfo(DorvolinAIErr.DorvolinAIErrSystem, SystemErrorProcess(lError, Err.Source, Err.Description))
            End If
            If m_oBatch IsNot Nothing Then
                If m_bDeleteBatchOnError Then
                    m_oBatch.Delete()
                Else
                    m_oBatch.Close()
                    oBatchElement.Processed = True
                    m_bClosedABatch = True
                End If
            End If
        Finally
            ' The batch's image files join the processed ones (deleted with the file by /delsuccess).
            m_oFileCache.ClearCache(False)
            m_oDocument = Nothing
            Utility.FinalReleaseComObject(m_oBatch)
        End Try
    End Sub

    ''' <summary>
    ''' A folder of the folder class it names (or the batch class's only one), with its index fields,
    ''' then its documents and its subfolders in the order they stand in the XML, which is the order
    ''' in which the file cache hands out their images.
    ''' </summary>
    Private Function FolderProcess(ByVal oFolderElement As clsFolderElement) As Folder
        Dim oFolderClass As FolderClass = m_oDefaultFolderClass
        oFolderElement.ResetErrorInfo()
        If oFolderElement.FolderClassSpecified Then
            Try
                oFolderClass = m_oBatch.FolderClasses.Item(oFolderElement.FolderClassName)
            Catch ex As COMException
                oFolderClass = Nothing
                ElementErrorProcess(DorvolinAIErr.DorvolinAIErrBadFolderClass, oFolderElement, oFolderElement.FolderClassName)
            End Try
        End If

        Dim oFolder As Folder = m_oBatch.CreateFolder(oFolderClass)
        FolderIndexFieldsProcess(oFolderElement.IndexFields, oFolder)
        Dim bFoldersFirst As Boolean = oFolderElement.DataElement.FindChildElementsByName("Documents/preceding-sibling::Folders").Count > 0
        Dim oSubFolders As List(Of Folder) = If(bFoldersFirst, FoldersProcess(oFolderElement.Folders), Nothing)
        For Each oDocument As Document In DocumentsProcess(oFolderElement.Documents)
            oFolder.AddDocument(oDocument)
        Next
        If Not bFoldersFirst Then oSubFolders = FoldersProcess(oFolderElement.Folders)
        For Each oSubFolder As Folder In oSubFolders
            oFolder.AddFolder(oSubFolder)
        Next
        Return oFolder
    End Function

    ''' <summary>
    ''' A document of the form type it names (or the batch class's only one), with its tables, its index
    ''' fields and its pages. A document without pages is an error.
    ''' </summary>
    Private Function DocumentProcess(ByVal oDocumentElement As clsDocumentElement) As Document
        Dim oFormType As FormType = m_oDefaultFormType
        oDocumentElement.ResetErrorInfo()
        m_lDocumentCounter += 1
        m_bIgnoreLegacyFormat = False
        If oDocumentElement.FormTypeSpecified Then
            Try
                oFormType = m_oBatch.FormTypes.Item(oDocumentElement.FormTypeName)
            Catch ex As COMException
                oFormType = Nothing
                ElementErrorProcess(DorvolinAIErr.DorvolinAIErrBadForm, oDocumentElement, oDocumentElement.FormTypeName)
            End Try
        End If

        m_oDocument = m_oBatch.CreateDocument(oFormType)
        ' Tables first: rows given there take precedence over the legacy format of the index fields.
        TablesProcess(oDocumentElement.Tables)
        IndexFieldsProcess(oDocumentElement.IndexFields)
        Dim oPages As List(Of Page) = PagesProcess(oDocumentElement.Pages, True)
        For Each oPage As Page In oPages
            m_oDocument.AddPage(oPage)
        Next
        If oPages.Count = 0 Then
            ElementErrorProcess(DorvolinAIErr.DorvolinAIErrEmptyDocs, oDocumentElement, CStr(m_lDocumentCounter))
        End If
        Return m_oDocument
    End Function

    ''' <summary>
    ''' The pages of the next file in the cache, with the original file name the element gives. An image
    ''' that is missing or of no known format is an error; when the batch is kept, the error page stands
    ''' in for it. In single-document processing the capture application puts a document's imported
    ''' pages into the document itself, and those are its pages.
    ''' </summary>
    Private Function PageProcess(ByVal oPageElement As clsPageElement, ByVal bDocumentPage As Boolean) As List(Of Page)
        Dim oPages As List(Of Page)
        Dim lPageCount As Integer = If(bDocumentPage, m_oDocument.PageCount, 0)
        oPageElement.ResetErrorInfo()
        Try
            oPages = m_oFileCache.ProcessPagesFromNextFile(m_oBatch, bDocumentPage)
            If bDocumentPage And m_oBatch.SingleDocProcessing Then
                oPages = New List(Of Page)
                Dim oDocumentPages As Pages = m_oDocument.Pages
                For lPage As Integer = lPageCount + 1 To m_oDocument.PageCount
                    oPages.Add(oDocumentPages.Item(lPage))
                Next
            End If
        Catch ex As COMException
            Dim strFileName As String = m_oFileCache.CurrentProcessedFileName
            If IO.File.Exists(strFileName) Then
                ElementErrorProcess(DorvolinAIErr.DorvolinAIErrBadFileFormat, oPageElement, strFileName)
            Else
                ElementErrorProcess(DorvolinAIErr.DorvolinAIErrBadFileName, oPageElement, strFileName)
            End If
            oPages = New List(Of Page)
            For Each oPage As Page In m_oBatch.ImportFile("""" & m_strErrorPageFileName & """")
                oPages.Add(oPage)
            Next
        End Try
        If oPages Is Nothing Then
            Return New List(Of Page)
        End If

        If oPageElement.OriginalFileName <> "" Then
            For Each oPage As Page In oPages
                Try
                    oPage.OriginalFileName = oPageElement.OriginalFileName
                Catch ex As COMException
                    ElementErrorProcess(DorvolinAIErr.DorvolinAIErrIllegalOriginalFileName, oPageElement, oPageElement.OriginalFileName)
                    Exit For
                End Try
            Next
        End If
        Return oPages
    End Function

    ''' <summary>
    ''' Sets one index field of a document, folder or table row (oIndexFields is Nothing where there is
    ''' no form type or folder class). At document level a name that is no index field may be a table
    ''' column in the legacy format (LegacyTableFieldProcess).
    ''' </summary>
    Private Sub IndexFieldProcess(ByVal oIndexFields As IndexFields, ByVal oIndexFieldElement As clsIndexFieldElement, ByVal eFormat As LegacyTableFieldFormat)
        Dim oIndexField As IndexField = Nothing
        oIndexFieldElement.ResetErrorInfo()
        If oIndexFields IsNot Nothing Then
            Try
                oIndexField = oIndexFields.Item(oIndexFieldElement.Name)
            Catch ex As COMException
            End Try
        End If
        If oIndexField Is Nothing Then
            If eFormat = LegacyTableFieldFormat.ProcessLegacyFormat AndAlso LegacyTableFieldProcess(oIndexFieldElement) Then
                Exit Sub
            End If
            ElementErrorProcess(DorvolinAIErr.DorvolinAIErrNoFieldName, oIndexFieldElement, oIndexFieldElement.Name)
            Exit Sub
        End If

        Try
            oIndexField.Value = oIndexFieldElement.Value
        Catch ex As COMException
            ElementErrorProcess(DorvolinAIErr.DorvolinAIErrBadFieldValue, oIndexFieldElement, oIndexFieldElement.Value)
        End Try
    End Sub

    ''' <summary>
    ''' The legacy format of table fields: a document index field named for a column of one of the
    ''' document's tables, its value holding that column for rows 1, 2, ... separated by ";" (rows are
    ''' added as needed). When the document gives table rows, those take precedence and the field is
    ''' passed over. False when the name is no table column.
    ''' </summary>
    Private Function LegacyTableFieldProcess(ByVal oIndexFieldElement As clsIndexFieldElement) As Boolean
        If m_oDocument.FormType Is Nothing Then Return False
        For Each oTable As Table In m_oDocument.Tables
            If oTable.HasField(oIndexFieldElement.Name) Then
                If m_bIgnoreLegacyFormat Then Return True
                Dim strValues() As String = Split(oIndexFieldElement.Value, ";")
                For lRow As Integer = 1 To strValues.Length
                    If lRow > oTable.TableRows.Count Then
                        oTable.AddTableRow(If(lRow > 1, oTable.TableRows.Item(lRow - 1), Nothing))
                    End If
                    Try
                        oTable.TableRows.Item(lRow).IndexFields.Item(oIndexFieldElement.Name).Value = strValues(lRow - 1)
                    Catch ex As COMException
                        ElementErrorProcess(DorvolinAIErr.DorvolinAIErrBadFieldValue, oIndexFieldElement, strValues(lRow - 1))
                    End Try
                Next
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Sets one expected batch total. A total without a value (or "0") is always an error that stops
    ''' the batch.
    ''' </summary>
    Private Sub ExpectedBatchTotalProcess(ByVal oExpectedBatchTotalElement As clsExpBatchTotalElement)
        oExpectedBatchTotalElement.ResetErrorInfo()
        If Not oExpectedBatchTotalElement.ValueSpecified Then
            ErrorThrow(DorvolinAIErr.DorvolinAIErrReqExpBatchTotal, InternalElementErrorProcess(DorvolinAIErr.DorvolinAIErrReqExpBatchTotal, oExpectedBatchTotalElement, oExpectedBatchTotalElement.Name))
        End If
        FieldValueProcess(m_oBatch.ExpectedBatchTotals, oExpectedBatchTotalElement, oExpectedBatchTotalElement.Name, oExpectedBatchTotalElement.Value)
    End Sub

    ''' <summary>
    ''' Sets a batch field or expected total by name. A name the batch lacks and a value the field
    ''' refuses are errors of the element: a missing field name, a bad value.
    ''' </summary>
    Private Sub FieldValueProcess(ByVal oFields As IndexFields, ByVal oElement As clsXmlAIElement, ByVal strName As String, ByVal strValue As String)
        Dim oField As IndexField = Nothing
        Try
            oField = oFields.Item(strName)
            oField.Value = strValue
        Catch ex As COMException
            If oField Is Nothing Then
                ElementErrorProcess(DorvolinAIErr.DorvolinAIErrNoFieldName, oElement, strName)
            Else
                ElementErrorProcess(DorvolinAIErr.DorvolinAIErrBadFieldValue, oElement, strValue)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Records an error of an element: its message (from the error's resource string and the
    ''' parameter) goes on the element and to the logs, and the file counts as failed. Returns the
    ''' message.
    ''' </summary>
    Private Function InternalElementErrorProcess(ByVal lErrorCode As DorvolinAIErr, ByVal oElement As clsXmlAIElement, ByVal strParameter As String) As String
        Dim strMessage As String = New ErrorFormatter().Format(lErrorCode, strParameter)
        oElement.SetErrorInfo(lErrorCode, strMessage)
        ErrorProcess(lErrorCode, strMessage)
        Return strMessage
    End Function

End Class
