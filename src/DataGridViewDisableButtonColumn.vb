Public Class DataGridViewDisableButtonColumn : Inherits DataGridViewButtonColumn
    Public Sub New()
        ' Rows added to this column clone this template for their button cells.
        CellTemplate = New DataGridViewDisableButtonCell
    End Sub
End Class
