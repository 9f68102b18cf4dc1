' The lookup list of HelpModule.HelpShow: Enter or a double-click picks the current row, Esc or
' closing picks nothing.
Public Class MasterHelp
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridView1 As New DataGridView
    ''' <summary>
    ''' The name of the column whose value PickRow returns; HelpShow sets it from its returnField,
    ''' and it must name a column of the listed table.
    ''' </summary>
    Friend mRetField As String = ""
    ''' <summary>
    ''' Stays "" unless a row with a non-null value is picked, which HelpShow passes back as
    ''' "nothing picked".
    ''' </summary>
    Friend mRetValue As String = ""

    Public Sub New()
        Me.ClientSize = New Size(640, 400)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ShowInTaskbar = False
        With DataGridView1
            .Dock = DockStyle.Fill
            .ReadOnly = True
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With
        Me.Controls.Add(DataGridView1)
    End Sub

    ''' <summary>
    ''' Handling the keys here, before the grid sees them, makes Enter pick the current row instead
    ''' of moving the grid down a row.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.Enter
                PickRow()
                Return True
            Case Keys.Escape
                Me.Close()
                Return True
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A RowIndex of -1 is the header row, so double-clicking a header picks nothing and leaves
        ' the list open.
        If e.RowIndex >= 0 Then PickRow()
    End Sub

    Private Sub PickRow()
        If Not DataGridView1.CurrentRow Is Nothing Then
            ' A null cell still closes the list, with mRetValue left blank; other values are
            ' trimmed, so " 12 " comes back as "12".
            If Not IsDBNull(DataGridView1.CurrentRow.Cells(mRetField).Value) Then
                mRetValue = Trim(DataGridView1.CurrentRow.Cells(mRetField).Value)
            End If
        End If
        Me.Close()
    End Sub

End Class
