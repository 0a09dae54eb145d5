Imports System.ComponentModel
Imports Galtarix.ReleaseLib

''' <summary>
''' A grid of links whose index-value cells (DataGridViewIndexValueColumn) offer the index and batch
''' fields of SetupData as sources.
''' </summary>
Public Class IndexValueDataGridView
    Inherits DataGridView

    Private m_setupData As ReleaseSetupData

    <Browsable(False)> _
    Public Property SetupData() As ReleaseSetupData
        Get
            Return m_setupData
        End Get
        Set(ByVal value As ReleaseSetupData)
            m_setupData = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Rows get at least the height that the text of their cells needs (Mono draws no text in a cell
    ''' that is lower than that), and columns sized by their cells are sized again for the rows bound.
    ''' </summary>
    Protected Overrides Sub OnDataBindingComplete(ByVal e As DataGridViewBindingCompleteEventArgs)
        MyBase.OnDataBindingComplete(e)
        Dim nHeight As Integer = If(RowsDefaultCellStyle.Font, If(DefaultCellStyle.Font, Font)).Height + 6
        For Each row As DataGridViewRow In Rows
            If row.Height < nHeight Then row.Height = nHeight
        Next
        For Each col As DataGridViewColumn In Columns
            If col.InheritedAutoSizeMode = DataGridViewAutoSizeColumnMode.AllCellsExceptHeader Then
                AutoResizeColumn(col.Index, DataGridViewAutoSizeColumnMode.AllCellsExceptHeader)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mono raises Enter again when the focus goes from the grid to its editing control (a click on the drop-down
    ''' arrow of the cell being edited); the focus was in the grid already, so it is not raised then.
    ''' </summary>
    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        If Not ContainsFocus Then MyBase.OnEnter(e)
    End Sub

    ''' <summary>
    ''' Mono's grid, while it has the focus, sends each key on to the editing control and then acts on it in its own
    ''' KeyDown; a key that the editing control does not want (Up, Down) would move the current cell here as well.
    ''' Such a key is left to the KeyDown, and the editing control does not take it: one key, one move.
    ''' </summary>
    Protected Overrides Function ProcessKeyPreview(ByRef m As Message) As Boolean
        Const WM_KEYDOWN As Integer = &H100
        Dim ctl As IDataGridViewEditingControl = TryCast(EditingControl, IDataGridViewEditingControl)
        If Focused AndAlso ctl IsNot Nothing AndAlso m.Msg = WM_KEYDOWN AndAlso _
            Not ctl.EditingControlWantsInputKey(CType(m.WParam.ToInt32(), Keys) Or ModifierKeys, False) Then Return True
        Return MyBase.ProcessKeyPreview(m)
    End Function
End Class
