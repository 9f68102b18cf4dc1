' A text box column whose cells, while edited, take digits only, and one decimal point where
' AllowDecimal is True.
Public Class DataGridViewNumericTextBoxColumn
    Inherits DataGridViewTextBoxColumn

    Public Property AllowDecimal As Boolean

    Public Sub New()
        Me.CellTemplate = New DataGridViewNumericTextBoxCell
    End Sub

End Class

Public Class DataGridViewNumericTextBoxCell
    Inherits DataGridViewTextBoxCell

    Public Overrides ReadOnly Property EditType As Type
        Get
            Return GetType(DataGridViewNumericTextBoxEditingControl)
        End Get
    End Property

End Class

Public Class DataGridViewNumericTextBoxEditingControl
    Inherits DataGridViewTextBoxEditingControl

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        Dim col As DataGridViewNumericTextBoxColumn = EditingControlDataGridView.Columns(EditingControlDataGridView.CurrentCell.ColumnIndex)
        If Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        ElseIf e.KeyChar = "."c And col.AllowDecimal And Not Me.Text.Remove(Me.SelectionStart, Me.SelectionLength).Contains(".") Then
        Else
            e.Handled = True
        End If
        MyBase.OnKeyPress(e)
    End Sub

End Class
