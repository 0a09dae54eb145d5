Imports Galtarix.ACXmlUtl

''' <summary>
''' Represents an element that contains Import Session data.
''' </summary>
''' <remarks></remarks>
Friend Class clsImportSessionElement
    Inherits clsXmlAIElement


    ''' <summary>
    ''' Gets XML string.
    ''' </summary>
    ''' <value>The exported string.</value>
    ''' <returns>The exported string.</returns>
    ''' <remarks></remarks>
    Public Property XmlString() As String
        Set(ByVal value As String)
            ' Both accessors go straight to the data element; nothing is cached in this class.
            DataElement.XmlString = value
        End Set
        Get
            Return DataElement.XmlString
        End Get
    End Property

    ''' <summary>
    ''' Gets the name of the user ID of the animated batch.
    ''' </summary>
    ''' <value>The user id of the animated batch.</value>
    ''' <returns>The user ID of the animated batch.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property UserID() As String
        Get
            Return DataElement.StringAttribute("UserID")
        End Get
    End Property

    ''' <summary>
    ''' Gets the Password of the animated batch.
    ''' </summary>
    ''' <value>The password of the animated batch.</value>
    ''' <returns>The password of the animated batch.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Password() As String
        Get
            Return DataElement.StringAttribute("Password")
        End Get
    End Property

    ''' <summary>
    ''' Gets a value indicating whether the animated batch has a password.
    ''' </summary>
    ''' <value>Returns a value that indicates whether the animated batch has a password.</value>
    ''' <returns>Returns True if the animated batch has a password, else false.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PasswordSet() As Boolean
        Get
            ' Tells an absent Password apart from an empty one, which the Password property alone
            ' cannot do.
            Return DataElement.AttributeExists("Password")
        End Get
    End Property

    ''' <summary>
    ''' Gets a value Indicating whether the Batch Should deleted on error.
    ''' </summary>
    ''' <value>Returns True  or False.</value>
    ''' <returns>Returns the value for Delete Batch on Error.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DeleteBatchOnError() As Boolean
        Get
            ' Check DeleteBatchOnErrorSet first when an absent attribute has to be treated
            ' differently from an explicit False.
            Return DataElement.BoolAttribute("DeleteBatchOnError")
        End Get
    End Property

    ''' <summary>
    ''' Gets a value indicating whether the animated batch has DeleteBatchOnError.
    ''' </summary>
    ''' <value>Returns a value that indicates whether the animated batch has DeleteBatchOnError.</value>
    ''' <returns>Returns True if the animated batch has DeleteBatchOnError, else false.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DeleteBatchOnErrorSet() As Boolean
        Get
            Return DataElement.AttributeExists("DeleteBatchOnError")
        End Get
    End Property

    ''' <summary>
    ''' Gets the Log file name which is invloved in a recent error.
    ''' </summary>
    ''' <value>The Log file name.</value>
    ''' <returns>The Log file name.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LogFileName() As String
        Get
            Return DataElement.StringAttribute("LogFileName")
        End Get
    End Property
    ''' <summary>
    ''' Gets the last error code.
    ''' </summary>
    ''' <value>The last error code.</value>
    ''' <returns>The last error code.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LastErrorCode() As Integer
        Get
            ' Returned as Integer. Together with LastErrorMessage it describes the session-level
            ' error, separate from the per-element ErrorCode.
            Return DataElement.LongAttribute("LastErrorCode")
        End Get
    End Property

    ''' <summary>
    '''LastErrorMessage
    ''' </summary>
    ''' <value>A value that specifies the LastErrorMessage required.</value>
    ''' <returns>The LastErrorMessage </returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LastErrorMessage() As String
        Get
            Return DataElement.StringAttribute("LastErrorMessage")
        End Get
    End Property

    ''' <summary>
    ''' Gets all the batches.
    ''' </summary>
    ''' <value>A value that gets all the batches.</value>
    ''' <returns>Collection of all the batches.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Batches() As List(Of clsBatchElement)
        Get
            Dim lstBatches As New List(Of clsBatchElement)

            ' Only Batch elements directly under Batches are returned. An empty list comes back
            ' when Batches is missing.
            Dim oBatches As DataElement = DataElement.FindChildElementByName("Batches")
            If Not oBatches.IsNull Then
                Dim collBatchElements As List(Of DataElement) = oBatches.FindChildElementsByName("Batch")
                If Not collBatchElements Is Nothing Then

                    For Each BatchElement As DataElement In collBatchElements
                        Dim oBatchElement As New clsBatchElement
                        oBatchElement.DataElement = BatchElement
                        lstBatches.Add(oBatchElement)
                    Next
                End If
            End If

            Return lstBatches
        End Get
    End Property
    ''' <summary>
    ''' Loads the specified file.
    ''' </summary>
    ''' <param name="strFileName">The file name to load the data.</param>
    ''' <remarks></remarks>
    Public Sub LoadFromFile(ByVal strFileName As String)
        ' Loads into this element's own data element. The list properties read the loaded data
        ' afresh on every access, since none of them cache results.
        DataElement.LoadFromFile(strFileName)
    End Sub

    ''' <summary>
    ''' Saves the specified file.
    ''' </summary>
    ''' <param name="strFileName">The file name to save the data.</param>
    ''' <remarks></remarks>
    Public Sub SaveToFile(ByVal strFileName As String)
        ' Writes the current state of the data element, including any Processed flags and error
        ' attributes that have been set.
        DataElement.SaveToFile(strFileName)
    End Sub

End Class
