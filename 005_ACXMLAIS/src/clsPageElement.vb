Imports Galtarix.ACXmlUtl

''' <summary>
''' Represents an element that contains page information present in the animated batch.
''' </summary>
''' <remarks></remarks>
Friend Class clsPageElement
    Inherits clsXmlAIElement

    ''' <summary>
    ''' Gets the Import FileName of the animated batch.
    ''' </summary>
    ''' <value>The importing filename of the animated batch.</value>
    ''' <returns>The name of the imported file.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ImportFileName() As String
        Get
            ' ImportFileName and OriginalFileName are separate attributes, each returned as
            ' stored. No path is combined with RelativeImageFilePath here.
            Return DataElement.StringAttribute("ImportFileName")
        End Get
    End Property

    ''' <summary>
    ''' Gets the original filename of the animated batch.
    ''' </summary>
    ''' <value>The original filename of page.</value>
    ''' <returns>The original filename of page.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property OriginalFileName() As String
        Get
            Return DataElement.StringAttribute("OriginalFileName")
        End Get
    End Property

End Class
