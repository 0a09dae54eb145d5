Imports Galtarix.ReleaseLib

''' <summary>
''' A column whose cells choose the index value of their row's Link: none, an index field or a batch
''' field offered by the grid's SetupData. The cell's value is the Link's Source; choosing also sets the
''' Link's SourceType. Batch fields show in braces.
''' </summary>
Public Class DataGridViewIndexValueColumn
    Inherits DataGridViewColumn

    Public Sub New()
        MyBase.New(New DataGridViewIndexValueCell())
    End Sub
End Class

''' <summary>An index-value source as the cell's list shows it.</summary>
Friend Class IndexValueSource
    Public ReadOnly Source As String
    Public ReadOnly SourceType As ISOURCE_TYPE

    Public Sub New(ByVal strSource As String, ByVal nSourceType As ISOURCE_TYPE)
        Source = strSource
        SourceType = nSourceType
    End Sub

    Public Overrides Function ToString() As String
        If SourceType = ISOURCE_TYPE.SOURCE_BATCHFIELD Then Return "{" & Source & "}"
        Return Source
    End Function
End Class

Public Class DataGridViewIndexValueCell
    Inherits DataGridViewCell

    Public Sub New()
        ValueType = GetType(String)
    End Sub

    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(IndexValueEditingControl)
        End Get
    End Property

    Public Overrides ReadOnly Property FormattedValueType() As Type
        Get
            Return GetType(String)
        End Get
    End Property

    Protected Overrides Sub Paint(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, _
            ByVal rowIndex As Integer, ByVal cellState As DataGridViewElementStates, ByVal value As Object, _
            ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As DataGridViewCellStyle, _
            ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)
        Dim fSelected As Boolean = (cellState And DataGridViewElementStates.Selected) <> 0
        If (paintParts And DataGridViewPaintParts.Background) <> 0 Then
            Using oBrush As New SolidBrush(If(fSelected, cellStyle.SelectionBackColor, cellStyle.BackColor))
                graphics.FillRectangle(oBrush, cellBounds)
            End Using
        End If
        If (paintParts And DataGridViewPaintParts.Border) <> 0 Then
            PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
        End If
        If (paintParts And DataGridViewPaintParts.ContentForeground) <> 0 AndAlso Not IsInEditMode Then
            Dim border As Rectangle = BorderWidths(advancedBorderStyle)
            Dim rect As New Rectangle(cellBounds.X + border.X + 2, cellBounds.Y + border.Y, _
                cellBounds.Width - border.X - border.Width - 2, cellBounds.Height - border.Y - border.Height)
            TextRenderer.DrawText(graphics, CStr(formattedValue), cellStyle.Font, rect, _
                If(fSelected, cellStyle.SelectionForeColor, cellStyle.ForeColor), _
                TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix)
        End If
    End Sub

    ''' <summary>The row's Link, or Nothing when the row is not bound to one.</summary>
    Private Function RowLink(ByVal rowIndex As Integer) As Link
        If DataGridView Is Nothing OrElse rowIndex < 0 OrElse rowIndex >= DataGridView.Rows.Count Then Return Nothing
        Return TryCast(DataGridView.Rows.SharedRow(rowIndex).DataBoundItem, Link)
    End Function

    ''' <summary>None, then the setup data's index fields and batch fields, and the row's own source when
    ''' the setup data does not offer it.</summary>
    Friend Function Sources(ByVal rowIndex As Integer) As List(Of IndexValueSource)
        Dim list As New List(Of IndexValueSource)
        list.Add(New IndexValueSource(String.Empty, ISOURCE_TYPE.SOURCE_TEXTCONSTANT))
        Dim grid As IndexValueDataGridView = TryCast(DataGridView, IndexValueDataGridView)
        If grid IsNot Nothing AndAlso grid.SetupData IsNot Nothing Then
            For Each strField As String In grid.SetupData.IndexFields
                list.Add(New IndexValueSource(strField, ISOURCE_TYPE.SOURCE_INDEXFIELD))
            Next
            For Each strField As String In grid.SetupData.BatchFields
                list.Add(New IndexValueSource(strField, ISOURCE_TYPE.SOURCE_BATCHFIELD))
            Next
        End If
        Dim oLink As Link = RowLink(rowIndex)
        If oLink IsNot Nothing AndAlso Len(oLink.Source) > 0 AndAlso _
            Not list.Exists(Function(s) s.Source = oLink.Source AndAlso s.SourceType = oLink.SourceType) Then
            list.Add(New IndexValueSource(oLink.Source, oLink.SourceType))
        End If
        Return list
    End Function

    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, _
            ByRef cellStyle As DataGridViewCellStyle, ByVal valueTypeConverter As System.ComponentModel.TypeConverter, _
            ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, _
            ByVal context As DataGridViewDataErrorContexts) As Object
        Dim oLink As Link = RowLink(rowIndex)
        If oLink Is Nothing Then Return CStr(value)
        Return New IndexValueSource(CStr(value), oLink.SourceType).ToString()
    End Function

    ''' <summary>Takes the source shown; sets the Link's SourceType and gives its Source.</summary>
    Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, _
            ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, _
            ByVal valueTypeConverter As System.ComponentModel.TypeConverter) As Object
        Dim rowIndex As Integer = Me.RowIndex
        If rowIndex < 0 AndAlso DataGridView IsNot Nothing Then rowIndex = DataGridView.CurrentCellAddress.Y
        Dim strShown As String = CStr(formattedValue)
        Dim oSource As IndexValueSource = Sources(rowIndex).Find(Function(s) s.ToString() = strShown)
        If oSource Is Nothing Then oSource = New IndexValueSource(strShown, ISOURCE_TYPE.SOURCE_TEXTCONSTANT)
        Dim oLink As Link = RowLink(rowIndex)
        If oLink IsNot Nothing Then oLink.SourceType = oSource.SourceType
        Return oSource.Source
    End Function

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, _
            ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        Dim ctl As IndexValueEditingControl = TryCast(DataGridView.EditingControl, IndexValueEditingControl)
        If ctl Is Nothing Then Return
        ' Filling the list is no edit: the control counts as changed meanwhile, so it does not mark the cell dirty.
        ctl.EditingControlValueChanged = True
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        ctl.EditingControlDataGridView = DataGridView
        ctl.EditingControlRowIndex = rowIndex
        ctl.ApplyCellStyleToEditingControl(dataGridViewCellStyle)
        ctl.Items.Clear()
        For Each oSource As IndexValueSource In Sources(rowIndex)
            ctl.Items.Add(oSource)
        Next
        ctl.SelectedIndex = ctl.FindStringExact(CStr(initialFormattedValue))
        ctl.EditingControlValueChanged = False
    End Sub
End Class

''' <summary>The drop-down list in which an index-value cell is edited.</summary>
Friend Class IndexValueEditingControl
    Inherits ComboBox
    Implements IDataGridViewEditingControl

    Private m_grid As DataGridView
    Private m_fChanged As Boolean
    Private m_nRow As Integer

    Public Sub New()
        DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    Public Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return Text
        End Get
        Set(ByVal value As Object)
            SelectedIndex = FindStringExact(CStr(value))
        End Set
    End Property

    Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object _
            Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return EditingControlFormattedValue
    End Function

    Public Sub ApplyCellStyleToEditingControl(ByVal style As DataGridViewCellStyle) _
            Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        Font = style.Font
        ForeColor = style.ForeColor
        BackColor = style.BackColor
    End Sub

    Public Property EditingControlRowIndex() As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return m_nRow
        End Get
        Set(ByVal value As Integer)
            m_nRow = value
        End Set
    End Property

    Public Function EditingControlWantsInputKey(ByVal key As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean _
            Implements IDataGridViewEditingControl.EditingControlWantsInputKey
        Select Case key And Keys.KeyCode
            Case Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End
                Return DroppedDown OrElse (key And Keys.Alt) = Keys.Alt
            Case Else
                Return Not dataGridViewWantsInputKey
        End Select
    End Function

    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) _
            Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
    End Sub

    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean _
            Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return False
        End Get
    End Property

    Public Property EditingControlDataGridView() As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return m_grid
        End Get
        Set(ByVal value As DataGridView)
            m_grid = value
        End Set
    End Property

    Public Property EditingControlValueChanged() As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return m_fChanged
        End Get
        Set(ByVal value As Boolean)
            m_fChanged = value
        End Set
    End Property

    Public ReadOnly Property EditingPanelCursor() As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
        MyBase.OnSelectedIndexChanged(e)
        If m_grid IsNot Nothing AndAlso Not m_fChanged AndAlso m_grid.EditingControl Is Me Then
            m_fChanged = True
            m_grid.NotifyCurrentCellDirty(True)
        End If
    End Sub
End Class
