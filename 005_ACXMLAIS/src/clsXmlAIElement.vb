Imports Galtarix.ACXmlUtl

''' <summary>
''' Base class for every element wrapper. It holds one DataElement and reads or writes the Name,
''' ErrorCode and ErrorMessage attributes shared by all elements.
''' </summary>
Friend Class clsXmlAIElement
    Private m_oDataElement As DataElement
    ''' <summary>
    ''' Initializes a new instance of the DataElement class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Starts with an empty DataElement so members do not meet Nothing before the real element
        ' is assigned.
        m_oDataElement = New DataElement
    End Sub

    ''' <summary>
    ''' Gets or sets the DataElement object associated with an ISA element.
    ''' </summary>
    ''' <value>The DataElement object associated with the element.</value>
    ''' <returns>The DataElement object associated with the element.</returns>
    ''' <remarks></remarks>
    Public Property DataElement() As DataElement
        Get
            Return m_oDataElement
        End Get
        Set(ByVal value As DataElement)
            ' The subclass list getters assign the found child element here right after
            ' constructing the wrapper.
            m_oDataElement = value
        End Set
    End Property

    ''' <summary>
    ''' Gets the Name of the animated batch.
    ''' </summary>
    ''' <value>The name of the animated batch.</value>
    ''' <returns>The name of the element.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Name() As String
        Get
            Return m_oDataElement.StringAttribute("Name")
        End Get
    End Property

    ''' <summary>
    ''' Gets the Error Code associated with an ISA element.
    ''' </summary>
    ''' <value>The error code value.</value>
    ''' <returns>The value of the ErrorCode attribute.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ErrorCode() As Integer
        Get
            Return m_oDataElement.LongAttribute("ErrorCode")
        End Get
    End Property

    ''' <summary>
    ''' Gets the Error Message associated with an ISA element.
    ''' </summary>
    ''' <value>The error message text.</value>
    ''' <returns>The value of the ErrorMessage attribute.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ErrorMessage() As String
        Get
            Return m_oDataElement.StringAttribute("ErrorMessage")
        End Get
    End Property

    ''' <summary>
    ''' Removes the error information attributes.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ResetErrorInfo()
        ' Both attributes are removed together, so a later read cannot pair a new code with an old
        ' message.
        m_oDataElement.DeleteAttribute("ErrorCode")
        m_oDataElement.DeleteAttribute("ErrorMessage")
    End Sub

    ''' <summary>
    ''' Sets the error information.
    ''' </summary>
    ''' <param name="lErrorCode">The error code.</param>
    ''' <param name="strErrorMessage">The error message.</param>
    ''' <remarks></remarks>
    Public Sub SetErrorInfo(ByVal lErrorCode As Integer, ByVal strErrorMessage As String)
        ' Code and message are always written as a pair, matching ResetErrorInfo.
        m_oDataElement.LongAttribute("ErrorCode") = lErrorCode
        m_oDataElement.StringAttribute("ErrorMessage") = strErrorMessage
    End Sub

End Class
