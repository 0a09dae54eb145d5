''' <summary>
''' Holds one image file from an imported batch: its import, original and customized names, the
''' pages it produced, whether it belongs to a document, and whether it produced no pages.
''' </summary>
Friend Class clsCachedFile

   Public ImportedFileName As String
   Public OriginalFileName As String
   Public CustomizedFileName As String
   Public PageCollection As List(Of Galtarix.AscentCaptureModule.Page)
   Public DocumentPage As Boolean
   Public IsSeparator As Boolean

   Public Sub New()
      Me.ImportedFileName = String.Empty
      Me.OriginalFileName = String.Empty
      Me.CustomizedFileName = String.Empty
      Me.PageCollection = New List(Of Galtarix.AscentCaptureModule.Page)()
   End Sub

End Class
