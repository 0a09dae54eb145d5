Imports Galtarix.ACXmlUtl

Friend Class clsExpBatchTotalElement
    Inherits clsXmlAIElement
    ''' <summary>
    ''' Gets a value indicating whether the animated batch has an ExpectedBatchTotal.
    ''' </summary>
    ''' <value>Returns True if the animated batch has an ExpectedBatchTotal else false.</value>
    ''' <returns>True if the animated batch has an ExpectedBatchTotal else false.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ValueSpecified() As Boolean
        Get
            ' A Value of exactly "0" counts as not specified, but "00" or " 0" count as specified.
            ' The non-short-circuit And reads StringAttribute even when the attribute is missing.
            Return DataElement.AttributeExists("Value") And Not DataElement.StringAttribute("Value") = "0"
        End Get
    End Property

    ''' <summary>
    ''' Gets the Value of the animated batch.
    ''' </summary>
    ''' <value>The value of the animated batch.</value>
    ''' <returns>The value of the animated batch.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Value() As String
        Get
            ' Returned as text with no numeric parsing. Use ValueSpecified to rule out a missing
            ' value or "0".
            Return DataElement.StringAttribute("Value")
        End Get
    End Property

End Class
