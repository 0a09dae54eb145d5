''' <summary>
''' Keeps an ordered list of image files taken from a parsed batch element, imports them into the
''' capture batch, and hands back each file's pages one file at a time. ExtractFilesFromBatch fills
''' the list, with document-page files first and loose-page files after. CacheLoosePages then
''' imports the loose files in groups of twenty. ProcessPagesFromNextFile walks the list with a
''' one-based cursor and imports on demand any file still without pages. Each import saves the
''' batch's counts first so that a failed import can be undone, and a cancel or a failure marks the
''' cache invalid.
''' </summary>
Friend Class clsFileCache

   ''' <summary>
   ''' Group size for CachingFiles events and imports, counted on the running added total; it is not
   ''' used when the batch does single-document processing.
   ''' </summary>
   Private Const c_lMaxCacheInterval As Integer = 20

   ''' <summary>
   ''' Names of files already moved out of the cache; ClearCache appends to it, and only
   ''' ResetFileNames or ClearCache(True) empties it.
   ''' </summary>
   Private m_oFileNamesProcessed As List(Of String)
   Private m_oCachedFiles As List(Of clsCachedFile)
   Private m_lCachedFilesAdded As Integer
   ''' <summary>
   ''' One-based index of the last file handed out; 0 means none yet.
   ''' </summary>
   Private m_lCurrentFile As Integer
   Private m_lCachedFilesProcessed As Integer
   ''' <summary>
   ''' Set on a cancel or a failed group import, after which CacheFiles does nothing until
   ''' ClearCache.
   ''' </summary>
   Private m_bCacheInvalid As Boolean
   Private m_lFirstLoosePage As Integer
   ''' <summary>
   ''' Batch counts saved just before each import, so that RollBackBatchState can delete what the
   ''' import added.
   ''' </summary>
   Private m_lLastLoosePage As Integer
   Private m_lLastDoc As Integer
   Private m_lLastDocPage As Integer

   Public Event CachingFiles(ByVal lCurrent As Integer, ByVal lMax As Integer, ByRef bCancel As Boolean)
   Public Event ProcessingFiles(ByVal lCurrent As Integer, ByVal lMax As Integer)

   Private Sub Class_Initialize()
      ' ResetFileNames must run first, because ClearCache(True) calls Clear on this list and would
      ' fail on Nothing.
      Me.ResetFileNames()
      Me.ClearCache(True)
   End Sub

   Public Sub New()
      Class_Initialize()
   End Sub

   Public Sub ClearCache(ByVal bClearProcessedFiles As Boolean)
      If m_oCachedFiles IsNot Nothing Then
         For Each oFile As clsCachedFile In m_oCachedFiles
            ' Before the cache is emptied, each file's import name is moved into the processed
            ' list, plus its customized name when that is set and different.
            Me.m_oFileNamesProcessed.Add(oFile.ImportedFileName)
            If oFile.CustomizedFileName <> "" And oFile.CustomizedFileName <> oFile.ImportedFileName Then
               Me.m_oFileNamesProcessed.Add(oFile.CustomizedFileName)
            End If
         Next
         Me.m_oCachedFiles.Clear()
      End If
      Me.m_oCachedFiles = New List(Of clsCachedFile)()
      m_lCachedFilesAdded = 0
      m_lCurrentFile = 0
      m_lCachedFilesProcessed = 0
      m_lFirstLoosePage = 0
      m_bCacheInvalid = False
      m_lLastLoosePage = 0
      m_lLastDoc = 0
      m_lLastDocPage = 0
      ' With True, as in the constructor, the names just moved are discarded as well.
      If bClearProcessedFiles Then
         Me.m_oFileNamesProcessed.Clear()
      End If
   End Sub

   Public ReadOnly Property FileNamesProcessed() As List(Of String)
      Get
         ' Returns the live list, not a copy, so callers and this class see the same changes.
         Return Me.m_oFileNamesProcessed
      End Get
   End Property

   Public ReadOnly Property CurrentProcessedFileName() As String
      Get
         Dim oFile As clsCachedFile

         Dim strProcessedFileName As String = ""

         ' A cursor of 0, or one past the end, yields an empty string.
         If (Me.m_lCurrentFile = 0) Or (Me.m_lCurrentFile > Me.m_oCachedFiles.Count) Then
            strProcessedFileName = ""
         Else
            oFile = Me.m_oCachedFiles.Item(Me.m_lCurrentFile - 1)

            ' Example: import name a.tif customized as b.tif gives "a.tif { b.tif }".
            If (oFile.CustomizedFileName <> "" And oFile.CustomizedFileName <> oFile.ImportedFileName) Then
               strProcessedFileName = oFile.ImportedFileName & " { " & oFile.CustomizedFileName & " }"
            Else
               strProcessedFileName = oFile.ImportedFileName
            End If
         End If

         Return strProcessedFileName
      End Get
   End Property

   Public ReadOnly Property CurrentOriginalFileName() As String
      Get
         Dim oFile As clsCachedFile

         Dim strOriginalFileName As String = ""

         If (Me.m_lCurrentFile = 0) Or (Me.m_lCurrentFile > Me.m_oCachedFiles.Count) Then
            strOriginalFileName = ""
         Else
            oFile = Me.m_oCachedFiles.Item(Me.m_lCurrentFile - 1)

            If oFile.OriginalFileName <> "" Then
               strOriginalFileName = oFile.OriginalFileName
            End If
         End If

         Return strOriginalFileName
      End Get
   End Property

   Public Sub ResetFileNames()
      Me.m_oFileNamesProcessed = New List(Of String)()
   End Sub

   Public Sub ExtractFilesFromBatch(ByRef strXmlFilePath As String, ByRef oBatchElement As clsBatchElement)
      Dim strRelativeImageFilePath As String

      ' False keeps the names recorded from earlier batches.
      Me.ClearCache(False)

      ' Because the parameter is ByRef, the caller's path is replaced by its full form.
      strXmlFilePath = System.IO.Path.GetFullPath(strXmlFilePath)
      strRelativeImageFilePath = oBatchElement.RelativeImageFilePath
      ' When the flag is not set, the element's raw relative path is used unchanged.
      If oBatchElement.RelativeImageFilePathSpecified Then
         If Right(strXmlFilePath, 1) <> "\" Then
            strRelativeImageFilePath = System.IO.Path.Combine(strXmlFilePath, strRelativeImageFilePath)
         Else
            strRelativeImageFilePath = strXmlFilePath & strRelativeImageFilePath
         End If
         ' ExtractFiles joins each name to this folder, so /in and img/ give /in/img/p1.tif.
         If strRelativeImageFilePath <> "" Then
            If Right(strRelativeImageFilePath, 1) = "\" Then
               strRelativeImageFilePath = Left(strRelativeImageFilePath, Len(strRelativeImageFilePath) - 1)
            End If
         End If
      End If
      ' Document pages are added before loose pages, so every document-page file comes before
      ' every loose-page file in the cache.
      Me.ExtractFiles(oBatchElement.DocumentPages, strRelativeImageFilePath, True)
      Me.ExtractFiles(oBatchElement.Pages, strRelativeImageFilePath, False)
   End Sub

   Public Sub CacheLoosePages(ByRef oBatch As Galtarix.AscentCaptureModule.Batch)
      ' Only loose-page files are imported ahead of time; document-page files are imported one by
      ' one in ProcessPagesFromNextFile.
      Me.CacheFiles(oBatch, False)
   End Sub

   Public Function ProcessPagesFromNextFile(ByRef oBatch As Galtarix.AscentCaptureModule.Batch, ByVal bDocumentPage As Boolean) As List(Of Galtarix.AscentCaptureModule.Page)
      Dim oFile As clsCachedFile
      Dim oFileCollection As List(Of clsCachedFile)
      Dim oPageCollection As List(Of Galtarix.AscentCaptureModule.Page) = Nothing

      ProcessPagesFromNextFile = oPageCollection

      ' At the end of the list it only reports progress and returns Nothing.
      If Me.m_lCurrentFile >= Me.m_oCachedFiles.Count Then
         RaiseEvent ProcessingFiles(Me.m_lCachedFilesProcessed, Me.m_oCachedFiles.Count)
      Else
         ' The cursor advances even when the file's kind does not match bDocumentPage; such a file
         ' returns Nothing and is not counted as processed.
         Me.m_lCurrentFile = Me.m_lCurrentFile + 1
         oFile = Me.m_oCachedFiles.Item(Me.m_lCurrentFile - 1)
         oFileCollection = New List(Of clsCachedFile)()
         If oFile.DocumentPage = bDocumentPage Then
            ' Files not loaded yet, such as document-page files or files left after a cancel, are
            ' imported now, while separators are skipped. Errors here reach the caller.
            If oFile.PageCollection.Count = 0 And (Not oFile.IsSeparator) Then
               oFileCollection.Add(oFile)
               Me.LoadCollection(oBatch, oFileCollection)
            End If
            oPageCollection = oFile.PageCollection
            Me.m_lCachedFilesProcessed = Me.m_lCachedFilesProcessed + 1
         End If
         RaiseEvent ProcessingFiles(Me.m_lCachedFilesProcessed, Me.m_oCachedFiles.Count)
         Return oPageCollection
      End If
   End Function

   Private Sub CacheFiles(ByRef oBatch As Galtarix.AscentCaptureModule.Batch, ByVal bDocumentPage As Boolean)
      Dim bCanceled As Boolean
      Dim oFile As clsCachedFile
      Dim oFileCollection As List(Of clsCachedFile)

      If Me.m_bCacheInvalid Then Exit Sub

      If Not bDocumentPage Then
         Me.m_lFirstLoosePage = Me.m_lCachedFilesAdded + 1
      End If

      oFileCollection = New List(Of clsCachedFile)()

      bCanceled = False
      For Each oFile In Me.m_oCachedFiles
         If oFile.DocumentPage = bDocumentPage Then
            oFileCollection.Add(oFile)
            Me.m_lCachedFilesAdded = Me.m_lCachedFilesAdded + 1
            ' Mod binds before =, so the test is (count Mod 20) = 0. The counter carries over
            ' between calls. Example: 45 loose files starting from zero are imported as 20 and 20
            ' at counts 20 and 40, and the last 5 after the loop.
            If ((Me.m_lCachedFilesAdded Mod c_lMaxCacheInterval = 0) And Not oBatch.SingleDocProcessing) Then
               RaiseEvent CachingFiles(Me.m_lCachedFilesAdded, Me.m_oCachedFiles.Count, bCanceled)
               ' A cancel leaves the current group unimported.
               If bCanceled Then
                  Me.m_bCacheInvalid = True
                  Exit Sub
               Else
                  Me.CacheCollection(oBatch, oFileCollection)
                  oFileCollection = New List(Of clsCachedFile)()
                  ' A failed group import ends the loop, and the check below then skips the final
                  ' import.
                  If Me.m_bCacheInvalid Then Exit For
               End If
            End If
         End If
      Next
      ' Imports whatever files remain. With single-document processing this is the only import,
      ' and it takes every matching file at once.
      If (Not bCanceled) And (Not Me.m_bCacheInvalid) Then
         RaiseEvent CachingFiles(Me.m_lCachedFilesAdded, Me.m_oCachedFiles.Count, bCanceled)
         If bCanceled Then
            Me.m_bCacheInvalid = True
         Else
            Me.CacheCollection(oBatch, oFileCollection)
         End If
      End If
   End Sub

   Private Sub CacheCollection(ByRef oBatch As Galtarix.AscentCaptureModule.Batch, ByRef oFileCollection As List(Of clsCachedFile))
      ' Any error from LoadCollection, raised after its rollback, stops here and only marks the
      ' cache invalid.
      On Error GoTo CacheCollectionError

      Me.LoadCollection(oBatch, oFileCollection)
      Exit Sub

CacheCollectionError:
      Me.m_bCacheInvalid = True
   End Sub

   Private Sub LoadCollection(ByRef oBatch As Galtarix.AscentCaptureModule.Batch, ByRef oFileCollection As List(Of clsCachedFile))
      Dim oFile As clsCachedFile
      Dim oPages As Galtarix.AscentCaptureModule.Pages
      Dim oPage As Galtarix.AscentCaptureModule.Page
      Dim strImportFile As String
      Dim strImportFileList As String
      Dim lImportOrder As Integer
      Dim bSingleDocProcessing As Boolean

      ' An empty list imports nothing and leaves the saved batch counts untouched.
      If oFileCollection.Count = 0 Then Exit Sub
      strImportFileList = ""
      For Each oFile In oFileCollection
         strImportFile = oFile.ImportedFileName
         ' The customized name defaults to the import name, which ClearCache later compares
         ' against.
         If oFile.CustomizedFileName = "" Then
            oFile.CustomizedFileName = strImportFile
         End If
         ' Each name is wrapped in double quotes and appended with no separator, giving one
         ' argument for ImportFile.
         strImportFileList = strImportFileList & """" & strImportFile & """"
      Next
      Me.SaveBatchState(oBatch)
      bSingleDocProcessing = oBatch.SingleDocProcessing
      Try
         oPages = oBatch.ImportFile(strImportFileList)

         ' With single-document processing, pages are not mapped back, so each file's page list
         ' stays empty.
         If bSingleDocProcessing Then Exit Sub

         For Each oPage In oPages
            ' ImportOrderNumber is one-based and indexes the file list, and a single file takes
            ' every page. Example: order numbers 1, 1, 2 give two pages to the first file and one
            ' to the second.
            If oFileCollection.Count = 1 Then
               lImportOrder = 1
            Else
               lImportOrder = oPage.ImportOrderNumber
            End If
            oFile = oFileCollection.Item(lImportOrder - 1)
            oFile.PageCollection.Add(oPage)
         Next
         For Each oFile In oFileCollection
            ' A file that produced no pages is flagged as a separator, so ProcessPagesFromNextFile
            ' will not import it again.
            If oFile.PageCollection.Count = 0 Then
               oFile.IsSeparator = True
            End If
         Next
      Catch
         ' Undoes the partial import, then rethrows the original error.
         Me.RollBackBatchState(oBatch)
         Throw
      End Try
   End Sub

   Private Sub SaveBatchState(ByRef oBatch As Galtarix.AscentCaptureModule.Batch)
      Me.m_lLastLoosePage = oBatch.LoosePageCount
      Me.m_lLastDoc = oBatch.DocumentCount
      Me.m_lLastDocPage = 0
      ' Documents.Item is one-based, so the last document sits at index DocumentCount.
      If Me.m_lLastDoc <> 0 Then
         Me.m_lLastDocPage = oBatch.Documents.Item(Me.m_lLastDoc).PageCount
      End If
   End Sub

   Private Sub RollBackBatchState(ByRef oBatch As Galtarix.AscentCaptureModule.Batch)
      Dim oDoc As Galtarix.AscentCaptureModule.Document
      Dim lOldCount As Integer
      Dim lNewCount As Integer
      Dim lCount As Integer

      If oBatch.LoosePageCount > Me.m_lLastLoosePage Then
         lOldCount = Me.m_lLastLoosePage + 1
         lNewCount = oBatch.LoosePageCount
         ' Deleting at the saved count plus one each time works because the collection shifts
         ' down. Example: saved 3 and now 5 deletes item 4 twice.
         For lCount = lOldCount To lNewCount
            oBatch.DeletePage(oBatch.LoosePages.Item(Me.m_lLastLoosePage + 1))
         Next
      End If
      If oBatch.DocumentCount > Me.m_lLastDoc Then
         lOldCount = Me.m_lLastDoc + 1
         lNewCount = oBatch.DocumentCount
         For lCount = lOldCount To lNewCount
            oBatch.DeleteDocument(oBatch.Documents.Item(Me.m_lLastDoc + 1))
         Next
      End If
      ' Recounts after the new documents are deleted, so the trim below applies to the document
      ' that was last before the import.
      Me.m_lLastDoc = oBatch.DocumentCount
      If Me.m_lLastDoc <> 0 Then
         oDoc = oBatch.Documents.Item(Me.m_lLastDoc)
         If oDoc.PageCount > Me.m_lLastDocPage Then
            lOldCount = Me.m_lLastDocPage + 1
            lNewCount = oDoc.PageCount
            For lCount = lOldCount To lNewCount
               oBatch.DeletePage(oDoc.Pages.Item(Me.m_lLastDocPage + 1))
            Next
         End If
      End If
   End Sub

   Private Sub ExtractFiles(ByRef oPages As List(Of clsPageElement), ByVal strRelativeImageFilePath As String, ByVal bDocumentPage As Boolean)
      Dim oPage As clsPageElement
      Dim oFile As clsCachedFile

      For Each oPage In oPages
         oFile = New clsCachedFile()
         oFile.ImportedFileName = oPage.ImportFileName
         oFile.DocumentPage = bDocumentPage
         ' OriginalFileName stays empty unless the page supplies one.
         If oPage.OriginalFileName <> "" Then
            oFile.OriginalFileName = oPage.OriginalFileName
         End If
         If strRelativeImageFilePath <> "" Then
            ' Path.Combine returns the name unchanged when it is already rooted.
            oFile.ImportedFileName = System.IO.Path.Combine(strRelativeImageFilePath, oFile.ImportedFileName)
         End If
         Me.m_oCachedFiles.Add(oFile)
      Next
   End Sub

   Private Function TruncateAtNull(ByVal strText As String) As String
      Dim lCurrent As Integer

      lCurrent = InStr(strText, vbNullChar)
      If lCurrent < 1 Then
         TruncateAtNull = strText
      Else
         TruncateAtNull = Left(strText, lCurrent - 1)
      End If
   End Function

End Class
