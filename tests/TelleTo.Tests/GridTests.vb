Imports TelleTo

''' <summary>
''' Checks the header checkbox that NewMainForm attaches to each grid, and the painting of the two
''' progress column types.
''' </summary>
Public Class GridTests

    <Fact>
    Public Sub HeaderCheckBox_TicksAndClearsEveryRow()
        Using form = NewMainForm()
            Dim grid = form.DataGridView1
            ' Values follow the column order; the second column is the check column, index 1,
            ' which HeaderCheckboxManager was given.
            grid.Rows.Add("1", False, "boot.img", "boot", "boot.img", "1 KB", 0, "-")
            grid.Rows.Add("2", False, "system.img", "system", "system.img", "1 KB", 0, "-")
            ' Single asserts that exactly one header CheckBox was added to the grid's controls.
            Dim header = grid.Controls.OfType(Of CheckBox)().Single()

            header.Checked = True
            Assert.All(grid.Rows.Cast(Of DataGridViewRow)(), Sub(r) Assert.True(CBool(r.Cells("colCheck").Value)))
            header.Checked = False
            Assert.All(grid.Rows.Cast(Of DataGridViewRow)(), Sub(r) Assert.False(CBool(r.Cells("colCheck").Value)))
        End Using
    End Sub

    <Fact>
    Public Sub ProgressCells_PaintBarUpToTheirPercentage()
        Using form As New Form() With {.ClientSize = New Size(300, 100)}
            Dim grid As New DataGridView() With {.Dock = DockStyle.Fill, .RowHeadersVisible = False,
                                                 .ColumnHeadersVisible = False, .AllowUserToAddRows = False}
            ' Both columns are 104 pixels wide, so a value of 50 fills about 52 pixels and a value
            ' of 40 about 42.
            grid.Columns.Add(New DataGridViewProgressBarColumn() With {.Width = 104})
            grid.Columns.Add(New DataGridViewProgressColumn() With {.Width = 104})
            grid.Rows.Add(50, 40)
            form.Controls.Add(grid)
            ' The form is shown and messages are pumped so the grid is laid out before it is drawn
            ' to the bitmap.
            form.Show()
            Application.DoEvents()

            Using bmp As New Bitmap(grid.Width, grid.Height)
                grid.DrawToBitmap(bmp, New Rectangle(0, 0, grid.Width, grid.Height))
                Dim bar = grid.GetCellDisplayRectangle(0, 0, False)
                ' Four pixels below the top of the row, inside the bar for both cells.
                Dim y = bar.Y + 4
                ' At x+10 the cell is inside the filled part; at x+90 it lies past the 50% fill,
                ' so it must show a different colour.
                Assert.Equal(Color.DeepSkyBlue.ToArgb(), bmp.GetPixel(bar.X + 10, y).ToArgb())
                Assert.NotEqual(Color.DeepSkyBlue.ToArgb(), bmp.GetPixel(bar.X + 90, y).ToArgb())

                Dim progress = grid.GetCellDisplayRectangle(1, 0, False)
                ' The same check for the second column at 40%, where the filled colour is
                ' LightGreen.
                Assert.Equal(Color.LightGreen.ToArgb(), bmp.GetPixel(progress.X + 10, y).ToArgb())
                Assert.NotEqual(Color.LightGreen.ToArgb(), bmp.GetPixel(progress.X + 90, y).ToArgb())
            End Using
        End Using
    End Sub

End Class
