''' <summary>
''' A row of the document-information grid: the label of a PDF entry (Destination) and the index value
''' (Source, of SourceType) that fills it at release.
''' </summary>
Public Class Link
    Private m_strDestination As String
    Private m_strSource As String = String.Empty
    Private m_SourceType As ISOURCE_TYPE = ISOURCE_TYPE.SOURCE_TEXTCONSTANT

    Public Sub New(ByVal label As String)
        m_strDestination = label
    End Sub

    Public Property Destination() As String
        Get
            Return m_strDestination
        End Get
        Set(ByVal value As String)
            m_strDestination = value
        End Set
    End Property

    Public Property Source() As String
        Get
            Return m_strSource
        End Get
        Set(ByVal value As String)
            m_strSource = value
        End Set
    End Property

    Public Property SourceType() As ISOURCE_TYPE
        Get
            Return m_SourceType
        End Get
        Set(ByVal value As ISOURCE_TYPE)
            m_SourceType = value
        End Set
    End Property
End Class
