' Stand-in for the DataGridViewAutoFilter library: not the real one, only what SCCM Quick Lookup
' uses. A text box column whose header shows a drop-down button listing "(All)" and the column's
' distinct values; choosing one filters the grid's BindingSource, together with the other columns.
Public Class DataGridViewAutoFilterTextBoxColumn
    Inherits DataGridViewTextBoxColumn

    Public Sub New()
        HeaderCell = New DataGridViewAutoFilterColumnHeaderCell()
    End Sub
End Class

Public Class DataGridViewAutoFilterColumnHeaderCell
    Inherits DataGridViewColumnHeaderCell

    ' The value chosen in this column's list; Nothing when "(All)" is chosen.
    Private _filterValue As String
    Private ReadOnly _dropDown As New ContextMenuStrip()
    Private WithEvents _grid As DataGridView

    ' The drop-down button, relative to the cell.
    Private Shared Function ButtonBounds(cellSize As Size) As Rectangle
        Return New Rectangle(cellSize.Width - 18, (cellSize.Height - 16) \ 2, 16, 16)
    End Function

    Protected Overrides Sub Paint(graphics As Graphics, clipBounds As Rectangle, cellBounds As Rectangle, rowIndex As Integer,
                                  dataGridViewElementState As DataGridViewElementStates, value As Object, formattedValue As Object,
                                  errorText As String, cellStyle As DataGridViewCellStyle,
                                  advancedBorderStyle As DataGridViewAdvancedBorderStyle, paintParts As DataGridViewPaintParts)
        MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, dataGridViewElementState, value, formattedValue,
                     errorText, cellStyle, advancedBorderStyle, paintParts)
        Dim button As Rectangle = ButtonBounds(cellBounds.Size)
        button.Offset(cellBounds.Location)
        ControlPaint.DrawComboButton(graphics, button, ButtonState.Normal)
    End Sub

    ' Mono's grid calls no mouse method of a header cell, but raises ColumnHeaderMouseClick.
    Protected Overrides Sub OnDataGridViewChanged()
        MyBase.OnDataGridViewChanged()
        _grid = DataGridView
    End Sub

    Private Sub _grid_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles _grid.ColumnHeaderMouseClick
        If e.ColumnIndex <> ColumnIndex Then Return
        Dim cell As Rectangle = DataGridView.GetCellDisplayRectangle(ColumnIndex, -1, False)
        If e.Button = MouseButtons.Left AndAlso ButtonBounds(cell.Size).Contains(e.X, e.Y) Then
            Dim source As BindingSource = TryCast(DataGridView.DataSource, BindingSource)
            Dim view As DataView = If(source Is Nothing, Nothing, TryCast(source.List, DataView))
            Dim column As String = OwningColumn.DataPropertyName
            _dropDown.Items.Clear()
            _dropDown.Items.Add("(All)", Nothing, AddressOf Choose)
            If view IsNot Nothing AndAlso view.Table.Columns.Contains(column) Then
                ' The values come from every row of the table, whatever the filters hide.
                Dim sorted As New DataView(view.Table, "", "[" & column & "]", DataViewRowState.CurrentRows)
                For Each row As DataRow In sorted.ToTable(True, column).Rows
                    If Not IsDBNull(row(0)) Then _dropDown.Items.Add(row(0).ToString(), Nothing, AddressOf Choose)
                Next
            End If
            _dropDown.Show(DataGridView, cell.Left, cell.Bottom)
        End If
    End Sub

    Private Sub Choose(sender As Object, e As EventArgs)
        _filterValue = If(sender Is _dropDown.Items(0), Nothing, DirectCast(sender, ToolStripItem).Text)
        ' The filter joins the values chosen in every auto-filter column of the grid.
        Dim parts As New List(Of String)
        For Each gridColumn As DataGridViewColumn In DataGridView.Columns
            Dim header As DataGridViewAutoFilterColumnHeaderCell = TryCast(gridColumn.HeaderCell, DataGridViewAutoFilterColumnHeaderCell)
            If header IsNot Nothing AndAlso header._filterValue IsNot Nothing Then
                parts.Add("[" & gridColumn.DataPropertyName & "] = '" & header._filterValue.Replace("'", "''") & "'")
            End If
        Next
        DirectCast(DataGridView.DataSource, BindingSource).Filter = String.Join(" AND ", parts)
    End Sub
End Class
