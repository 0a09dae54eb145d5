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
End Class
