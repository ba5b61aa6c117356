''' <summary>
''' The ignition map grids of form4 (page0) and spark2form (page1): 14 load rows by 18 speed
''' columns, byte row * 18 + column, labelled with page2's sites (speed x 100 rpm, load).
''' </summary>
Module mapgrid

    Public Sub loadmap(ByVal grid As DataGridView, ByVal page() As Byte)
        grid.ColumnCount = 18
        grid.RowCount = 14
        For i As Integer = 0 To 251
            grid(i Mod 18, i \ 18).Value = page(i).ToString()
        Next
        For Each c As DataGridViewColumn In grid.Columns
            c.SortMode = DataGridViewColumnSortMode.NotSortable
            c.Width = 40
        Next
        axislabels(grid)
        ' After an edit the cell shows the page's byte again, so a value that was not taken goes back.
        AddHandler grid.CellEndEdit, Sub(s, e) grid(e.ColumnIndex, e.RowIndex).Value = page(e.RowIndex * 18 + e.ColumnIndex).ToString()
    End Sub

    Public Sub axislabels(ByVal grid As DataGridView)
        For i As Integer = 0 To 17
            grid.Columns(i).HeaderText = (page2(i) * 100).ToString()
        Next
        For i As Integer = 0 To 13
            grid.Rows(i).HeaderCell.Value = page2(18 + i).ToString()
        Next
        grid.Invalidate()
    End Sub

    ''' <summary>
    ''' True when the cell being left took a new byte (0-255) into the page; changedbyte names it.
    ''' </summary>
    Public Function takecell(ByVal grid As DataGridView, ByVal page() As Byte, ByVal e As DataGridViewCellValidatingEventArgs) As Boolean
        If Not grid.IsCurrentCellInEditMode Then Return False
        Dim i As Integer = e.RowIndex * 18 + e.ColumnIndex
        Dim v As Integer = settingbyte(grid.EditingControl)
        If v < 0 Or v = page(i) Then Return False
        page(i) = v
        changedbyte = i
        Return True
    End Function

End Module
