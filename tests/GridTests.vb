Imports SCCMQuickLookup

Public Class GridTests

    <Fact>
    Public Sub ARightClickOnAHeaderListsTheColumnsAndShowsOrHidesThem()
        OnUiThread(Sub()
                       MainForm.Show()
                       Dim grid As DataGridView = MainForm.dgv_PCobjs
                       Dim columns As DataGridViewColumn() = grid.Columns.Cast(Of DataGridViewColumn)().ToArray()
                       ' The right click goes through the grid's ColumnHeaderMouseClick event,
                       ' which fills the column selector's list and opens it.
                       ClickHeader(grid, "User", MouseButtons.Right, 10, 10)
                       ' The selector is found among the grid's header-click listeners, and its
                       ' list is read out of a field because the selector keeps it private.
                       Dim list As CheckedListBox = FieldOf(Of CheckedListBox)(HeaderClickListeners(grid).OfType(Of DataGridViewColumnSelector)().Single())
                       Assert.Equal(columns.Select(Function(c) c.HeaderText), list.Items.Cast(Of String)())
                       Assert.Equal(columns.Select(Function(c) c.Visible), Enumerable.Range(0, columns.Length).Select(Function(i) list.GetItemChecked(i)))
                       Assert.False(grid.Columns("DistinguishedName").Visible)
                       ' Checking an item changes the visibility of the column at the same index,
                       ' so the list must keep the grid's column order.
                       list.SetItemChecked(grid.Columns("DistinguishedName").Index, True)
                       list.SetItemChecked(grid.Columns("Hostname").Index, False)
                       Assert.True(grid.Columns("DistinguishedName").Visible)
                       Assert.False(grid.Columns("Hostname").Visible)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AHeaderDropDownFiltersTheRowsTogetherWithTheOtherColumns()
        UseServer()
        OnUiThread(Sub()
                       MainForm.Show()
                       Dim grid As DataGridView = MainForm.dgv_PCobjs
                       MainForm.btn_loadObjs.PerformClick()
                       Dim choose = Function(column As String, value As String) As String()
                                        Dim cell As Rectangle = grid.GetCellDisplayRectangle(grid.Columns(column).Index, -1, False)
                                        ' Worked case: the drop-down button spans from Width-18 to
                                        ' Width-2 across and from (Height-16)\2 down by 16. A
                                        ' click at Width-10 and Height\2 therefore falls inside
                                        ' the button.
                                        ClickHeader(grid, column, MouseButtons.Left, cell.Width - 10, cell.Height \ 2)
                                        Dim items As ToolStripItem() = FieldOf(Of ContextMenuStrip)(grid.Columns(column).HeaderCell).Items.Cast(Of ToolStripItem)().ToArray()
                                        items.Single(Function(i) i.Text = value).PerformClick()
                                        Return items.Select(Function(i) i.Text).ToArray()
                                    End Function
                       Assert.Equal({"LT003", "LT004", "PC001", "PC002"}, Hostnames(grid))
                       ' The list holds "(All)" followed by the column's distinct non-null values
                       ' in sorted order.
                       Assert.Equal({"(All)", "CORP\asmith (Anna Smith)", "CORP\d'arcy (Dan D'Arcy)", "CORP\jdoe (John Doe)"},
                                    choose("User", "CORP\jdoe (John Doe)"))
                       Assert.Equal({"LT003", "PC001"}, Hostnames(grid))
                       choose("Hostname", "LT003")
                       Assert.Equal({"LT003"}, Hostnames(grid))
                       ' Setting User back to "(All)" leaves the Hostname filter in place, so
                       ' LT003 stays alone; all four rows return only once both columns are
                       ' cleared.
                       choose("User", "(All)")
                       Assert.Equal({"LT003"}, Hostnames(grid))
                       choose("Hostname", "(All)")
                       Assert.Equal(4, grid.Rows.Count)
                   End Sub)
    End Sub
End Class
