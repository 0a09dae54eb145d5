' Stand-in for the capture application's XML utility library (outside code, not to be had):
' Galtarix.ACXmlUtl.DataElement, one element of an XML document, over System.Xml.
' An empty DataElement (IsNull) stands for an element that is not there: FindChildElementByName
' returns one instead of Nothing; it reads as empty, and what is written to it goes nowhere.
Namespace Galtarix.ACXmlUtl

    Public Class DataElement
        Private m_oElement As XmlElement

        Public Sub New()
        End Sub

        Private Sub New(ByVal oElement As XmlElement)
            m_oElement = oElement
        End Sub

        Public ReadOnly Property IsNull As Boolean
            Get
                Return m_oElement Is Nothing
            End Get
        End Property

        ''' <summary>The element as XML text; setting it loads a new document whose root is this element.</summary>
        Public Property XmlString As String
            Get
                Return If(m_oElement Is Nothing, String.Empty, m_oElement.OuterXml)
            End Get
            Set(ByVal value As String)
                Dim oDocument As New XmlDocument With {.PreserveWhitespace = True}
                oDocument.LoadXml(value)
                m_oElement = oDocument.DocumentElement
            End Set
        End Property

        Public Sub LoadFromFile(ByVal strFileName As String)
            Dim oDocument As New XmlDocument With {.PreserveWhitespace = True}
            oDocument.Load(strFileName)
            m_oElement = oDocument.DocumentElement
        End Sub

        Public Sub SaveToFile(ByVal strFileName As String)
            m_oElement.OwnerDocument.Save(strFileName)
        End Sub

        ''' <summary>The first child element of that name; an empty DataElement when there is none.</summary>
        Public Function FindChildElementByName(ByVal strName As String) As DataElement
            If m_oElement IsNot Nothing Then
                For Each oNode As XmlNode In m_oElement.ChildNodes
                    If oNode.NodeType = XmlNodeType.Element AndAlso oNode.Name = strName Then
                        Return New DataElement(DirectCast(oNode, XmlElement))
                    End If
                Next
            End If
            Return New DataElement()
        End Function

        ''' <summary>
        ''' The elements an XPath leads to, in document order: "Documents/Document" steps one level at
        ''' a time, "//" steps any number of levels ("Folders//Documents/Document"), and axes such as
        ''' "Documents/preceding-sibling::Folders" are taken as XPath takes them.
        ''' </summary>
        Public Function FindChildElementsByName(ByVal strPath As String) As List(Of DataElement)
            Dim oElements As New List(Of DataElement)
            If m_oElement IsNot Nothing Then
                For Each oNode As XmlNode In m_oElement.SelectNodes(strPath)
                    If oNode.NodeType = XmlNodeType.Element Then oElements.Add(New DataElement(DirectCast(oNode, XmlElement)))
                Next
            End If
            Return oElements
        End Function

        Public Function GetText(ByVal strDefault As String) As String
            Return If(m_oElement Is Nothing, strDefault, m_oElement.InnerText)
        End Function

        Public Function AttributeExists(ByVal strName As String) As Boolean
            Return m_oElement IsNot Nothing AndAlso m_oElement.HasAttribute(strName)
        End Function

        Public Sub DeleteAttribute(ByVal strName As String)
            If m_oElement IsNot Nothing Then m_oElement.RemoveAttribute(strName)
        End Sub

        ''' <summary>The attribute's text; "" when it is missing.</summary>
        Public Property StringAttribute(ByVal strName As String) As String
            Get
                Return If(m_oElement Is Nothing, String.Empty, m_oElement.GetAttribute(strName))
            End Get
            Set(ByVal value As String)
                If m_oElement IsNot Nothing Then m_oElement.SetAttribute(strName, value)
            End Set
        End Property

        ''' <summary>The attribute as a whole number; 0 when it is missing or not a number.</summary>
        Public Property LongAttribute(ByVal strName As String) As Integer
            Get
                Dim nValue As Integer
                Integer.TryParse(StringAttribute(strName).Trim(), nValue)
                Return nValue
            End Get
            Set(ByVal value As Integer)
                StringAttribute(strName) = value.ToString(Globalization.CultureInfo.InvariantCulture)
            End Set
        End Property

        ''' <summary>The attribute as a flag: "1", "true" or "yes" (any case) is True; written as "1" or "0".</summary>
        Public Property BoolAttribute(ByVal strName As String) As Boolean
            Get
                Select Case StringAttribute(strName).Trim().ToLowerInvariant()
                    Case "1", "true", "yes", "-1"
                        Return True
                    Case Else
                        Return False
                End Select
            End Get
            Set(ByVal value As Boolean)
                StringAttribute(strName) = If(value, "1", "0")
            End Set
        End Property
    End Class

End Namespace
