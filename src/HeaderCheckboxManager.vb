''' <summary>
''' Puts a check box in the header of one column of a grid. Ticking it ticks that column in every
''' row, clearing it clears them.
''' </summary>
Public Class HeaderCheckboxManager

    Private ReadOnly grid As DataGridView
    Private ReadOnly columnIndex As Integer
    Private ReadOnly headerCheckBox As New CheckBox()

    Public Sub New(grid As DataGridView, columnIndex As Integer, headerText As String)
        Me.grid = grid
        Me.columnIndex = columnIndex

        grid.Columns(columnIndex).HeaderText = headerText
        headerCheckBox.Size = New Size(15, 15)
        headerCheckBox.BackColor = Color.Transparent
        grid.Controls.Add(headerCheckBox)

        AddHandler headerCheckBox.CheckedChanged, AddressOf HeaderCheckBox_CheckedChanged
        AddHandler grid.CellPainting, AddressOf Grid_CellPainting
    End Sub

    ' Letakkan checkbox di tengah sel header kolom
    Private Sub Grid_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)
        If e.RowIndex = -1 AndAlso e.ColumnIndex = columnIndex Then
            headerCheckBox.Location = New Point(e.CellBounds.X + (e.CellBounds.Width - headerCheckBox.Width) \ 2,
                                                e.CellBounds.Y + (e.CellBounds.Height - headerCheckBox.Height) \ 2)
        End If
    End Sub

    Private Sub HeaderCheckBox_CheckedChanged(sender As Object, e As EventArgs)
        ' A cell still in edit mode would keep showing its old value, so the edit is ended first.
        grid.EndEdit()
        For Each row As DataGridViewRow In grid.Rows
            If Not row.IsNewRow Then row.Cells(columnIndex).Value = headerCheckBox.Checked
        Next
    End Sub

End Class
