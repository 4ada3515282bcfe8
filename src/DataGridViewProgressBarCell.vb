Imports System.ComponentModel
Imports System.Windows.Forms

Public Class DataGridViewProgressBarCell
        Inherits DataGridViewTextBoxCell

        ''' <summary>
        ''' Paints the normal cell without its text, then a bar for a 0-100 value and a centred
        ''' percentage label.
        ''' </summary>
        Protected Overrides Sub Paint(ByVal g As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, ByVal rowIndex As Integer, ByVal cellState As DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)
            ' Exclude ContentForeground to avoid drawing the original text value
            Dim newPaintParts As DataGridViewPaintParts = paintParts And Not DataGridViewPaintParts.ContentForeground

            ' Call the base class to paint everything except the text value
            MyBase.Paint(g, clipBounds, cellBounds, rowIndex, cellState, Nothing, Nothing, errorText, cellStyle, advancedBorderStyle, newPaintParts)

            ' Calculate the width of the progress bar
            Dim progressVal As Integer = 0
            If value IsNot Nothing AndAlso IsNumeric(value) Then
                ' Numeric strings such as "50" pass IsNumeric and are converted. Non-numeric or
                ' empty values leave the bar at 0.
                progressVal = CType(value, Integer)
            End If
            ' The bar is inset 2 px on each side. For a 104 px cell at 50, the bar is (104 - 4) *
            ' 0.5 = 50 px.
            Dim progressWidth As Integer = CType(((cellBounds.Width - 4) * (progressVal / 100)), Integer)

            ' Draw the progress bar
            Dim progressRect As New Rectangle(cellBounds.X + 2, cellBounds.Y + 2, progressWidth, cellBounds.Height - 4)

            Dim brushColor As Brush = Brushes.LightGreen

            ' Green appears only from 100 upwards. Anything below is drawn blue.
            If progressVal < 100 Then
                brushColor = Brushes.DeepSkyBlue
            End If

            ' Check for red color condition
            If Style.BackColor = Color.Red Then
                brushColor = Brushes.Red
            End If

            ' Fill the rectangle with the determined color
            g.FillRectangle(brushColor, progressRect)

            ' Draw the text value on top of the progress bar
            Dim textValue As String = progressVal.ToString() & "%"
            Dim textSize As SizeF = g.MeasureString(textValue, cellStyle.Font)
            Dim textX As Single = cellBounds.X + (cellBounds.Width - textSize.Width) / 2
            Dim textY As Single = cellBounds.Y + (cellBounds.Height - textSize.Height) / 2
            g.DrawString(textValue, cellStyle.Font, Brushes.Black, textX, textY)
        End Sub
    End Class

    Public Class DataGridViewProgressBarColumn
        Inherits DataGridViewTextBoxColumn

        Public Sub New()
            Me.CellTemplate = New DataGridViewProgressBarCell()
            Me.ReadOnly = True
        End Sub
    End Class
