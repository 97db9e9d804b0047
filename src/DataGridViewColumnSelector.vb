' Lets the user show and hide the columns of a DataGridView: a right-click on a column header
' opens a checked list of every column, checked where the column is visible.
Public Class DataGridViewColumnSelector
    Private WithEvents mDataGridView As DataGridView
    Private WithEvents mCheckedListBox As New CheckedListBox()
    Private mPopup As New ToolStripDropDown()

    ' Creates the pop-up list; it is filled each time it opens.
    Public Sub New()
        mCheckedListBox.CheckOnClick = True
        Dim host As New ToolStripControlHost(mCheckedListBox)
        host.Padding = Padding.Empty
        host.Margin = Padding.Empty
        host.AutoSize = False
        host.ControlAlign = ContentAlignment.TopLeft
        mPopup.Padding = Padding.Empty
        ' The list keeps its own font, so the height worked out from ItemHeight fits it.
        mPopup.Font = mCheckedListBox.Font
        mPopup.Items.Add(host)
    End Sub

    Public WriteOnly Property DataGridView() As DataGridView
        Set(ByVal value As DataGridView)
            mDataGridView = value
        End Set
    End Property

    Private Sub mDataGridView_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles mDataGridView.ColumnHeaderMouseClick
        If e.Button = MouseButtons.Right Then
            mCheckedListBox.Items.Clear()
            For Each column As DataGridViewColumn In mDataGridView.Columns
                mCheckedListBox.Items.Add(column.HeaderText, column.Visible)
            Next
            mCheckedListBox.Height = mCheckedListBox.Items.Count * mCheckedListBox.ItemHeight + 4
            mCheckedListBox.Width = 160
            mPopup.Items(0).Size = mCheckedListBox.Size
            mPopup.Show(Cursor.Position)
        End If
    End Sub

    Private Sub mCheckedListBox_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles mCheckedListBox.ItemCheck
        mDataGridView.Columns(e.Index).Visible = (e.NewValue = CheckState.Checked)
    End Sub
End Class
