Imports System.ComponentModel
Imports System.Windows.Forms

''' <summary>
''' Derives from the image column so the base cell paints no text of its own. Values are expected to
''' be integer percentages.
''' </summary>
Public Class DataGridViewProgressColumn
        Inherits DataGridViewImageColumn

        Public Sub New()
            MyBase.New()
            CellTemplate = New DataGridViewProgressCell
            ValueType = GetType(Integer)
        End Sub
    End Class

    Public Class DataGridViewProgressCell
        Inherits DataGridViewImageCell

        Private Shared ReadOnly Blank As New Bitmap(1, 1)

        Public Sub New()
            MyBase.New()
            ValueType = GetType(Integer)
        End Sub

        Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, ByVal valueTypeConverter As TypeConverter, ByVal formattedValueTypeConverter As TypeConverter, ByVal context As DataGridViewDataErrorContexts) As Object
            ' Returns one shared blank 1x1 bitmap so the image cell draws nothing visible. Without
            ' it, an unset value would show the default error image under the bar.
            Return Blank
        End Function

        ' Override the default cell Paint operation and draw a progress bar with value as percentage
        Protected Overrides Sub Paint(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, ByVal rowIndex As Integer, ByVal cellState As DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
            Dim progressVal As Integer = 0
            If (value IsNot Nothing) Then
                ' Convert.ToInt32 throws for values that cannot convert, such as non-numeric text
                ' or DBNull. Only Nothing falls back to 0.
                progressVal = System.Convert.ToInt32(value)
            End If

            ' The filled width in pixels. For example, 40 on a 200 px cell gives 80 px.
            Dim filledWidth As Integer = CType(((progressVal / 100.0F) * cellBounds.Width), Integer)

            ' Draw the filled portion of the progress bar
            graphics.FillRectangle(System.Drawing.Brushes.LightGreen, cellBounds.X + 1, cellBounds.Y + 2, filledWidth, cellBounds.Height - 4)

            ' Draw the border of the progress bar
            graphics.DrawRectangle(System.Drawing.Pens.Gray, cellBounds.X + 1, cellBounds.Y + 2, cellBounds.Width - 3, cellBounds.Height - 4)

            ' Display the progress text
            Dim progressText As String = progressVal.ToString & "%"
            ' Centring both ways inside cellBounds keeps the label in the middle at any row
            ' height.
            Using formatter As StringFormat = New StringFormat()
                formatter.Alignment = StringAlignment.Center
                formatter.LineAlignment = StringAlignment.Center
                graphics.DrawString(progressText, cellStyle.Font, System.Drawing.Brushes.Black, cellBounds, formatter)
            End Using
        End Sub
    End Class
