Imports Galtarix.ACXmlUtl

Friend Class clsIndexFieldElement
    Inherits clsXmlAIElement

    ''' <summary>
    ''' Gets the Value of the animated batch.
    ''' </summary>
    ''' <value>The value of the animated batch.</value>
    ''' <returns>The value of the animated batch.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Value() As String
        Get
            Return DataElement.StringAttribute("Value")
        End Get
    End Property

End Class
