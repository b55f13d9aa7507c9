Public Class DataGridViewDisableButtonColumn : Inherits DataGridViewButtonColumn
    Public Sub New()
        ' Rows added to this column clone this template for their button cells.
        CellTemplate = New DataGridViewDisableButtonCell
    End Sub
End Class

''' <summary>
''' A button cell that can be switched off. frmTaskList reads Enabled before acting on a click, and
''' a cell with Enabled False draws as a greyed button.
''' </summary>
Public Class DataGridViewDisableButtonCell : Inherits DataGridViewButtonCell
    Private EnabledValue As Boolean = True

    ' A change repaints the cell, so the button shows its new state at once.
    Public Property Enabled As Boolean
        Get
            Return EnabledValue
        End Get
        Set(ByVal value As Boolean)
            EnabledValue = value
            If DataGridView IsNot Nothing AndAlso RowIndex >= 0 Then DataGridView.InvalidateCell(Me)
        End Set
    End Property

    ' Each row's cell is a clone of the column's template, so Enabled is carried over here.
    Public Overrides Function Clone() As Object
        Dim Cell As DataGridViewDisableButtonCell = MyBase.Clone()
        Cell.Enabled = Enabled
        Return Cell
    End Function

    Protected Overrides Sub Paint(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, ByVal rowIndex As Integer, ByVal elementState As DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)
        If Enabled Then
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
            Exit Sub
        End If
        Using BackBrush As New SolidBrush(cellStyle.BackColor)
            graphics.FillRectangle(BackBrush, cellBounds)
        End Using
        PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
        Dim ButtonArea As Rectangle = cellBounds
        Dim Border As Rectangle = BorderWidths(advancedBorderStyle)
        ButtonArea.X += Border.X
        ButtonArea.Y += Border.Y
        ButtonArea.Width -= Border.X + Border.Width
        ButtonArea.Height -= Border.Y + Border.Height
        ControlPaint.DrawButton(graphics, ButtonArea, ButtonState.Inactive)
        TextRenderer.DrawText(graphics, CStr(formattedValue), cellStyle.Font, ButtonArea, SystemColors.GrayText)
    End Sub
End Class
