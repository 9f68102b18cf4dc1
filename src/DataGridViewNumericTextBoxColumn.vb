' A text box column whose cells, while edited, take digits only, and one decimal point where
' AllowDecimal is True.
Public Class DataGridViewNumericTextBoxColumn
    Inherits DataGridViewTextBoxColumn

    Public Property AllowDecimal As Boolean

    Public Sub New()
        Me.CellTemplate = New DataGridViewNumericTextBoxCell
    End Sub

End Class

' The cell filters the keys of the grid's editing text box while it is the one being edited.
Public Class DataGridViewNumericTextBoxCell
    Inherits DataGridViewTextBoxCell

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        RemoveHandler DataGridView.EditingControl.KeyPress, AddressOf EditingControl_KeyPress
        AddHandler DataGridView.EditingControl.KeyPress, AddressOf EditingControl_KeyPress
    End Sub

    Public Overrides Sub DetachEditingControl()
        RemoveHandler DataGridView.EditingControl.KeyPress, AddressOf EditingControl_KeyPress
        MyBase.DetachEditingControl()
    End Sub

    Private Shared Sub EditingControl_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim box As TextBox = sender
        Dim col As DataGridViewNumericTextBoxColumn = CType(sender, IDataGridViewEditingControl).EditingControlDataGridView.CurrentCell.OwningColumn
        If Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        ElseIf e.KeyChar = "."c And col.AllowDecimal And Not box.Text.Remove(box.SelectionStart, box.SelectionLength).Contains(".") Then
        Else
            e.Handled = True
        End If
    End Sub

End Class
