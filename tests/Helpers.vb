Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' What each test starts from: the test masters in a clean database, the session that the start
' sets, and answers for the modal dialogs that the screen opens while a test drives it.
Module Helpers

    ' The text of each dialog answered, in order.
    Public Seen As New List(Of String)
    Private Answers As New Queue(Of Action(Of Form))
    Private Answered As New HashSet(Of Form)
    Private WithEvents Ticker As New Timer With {.Interval = 50}

    ' Loads seed.sql and opens the screen as the start does, for a voucher type and document.
    Function OpenScreen(Optional ByVal vochType As String = "PUR", Optional ByVal linkDoc As String = "") As POUpdtPUR
        Start.SetSession({vochType})
        Assert.Equal("", exec_sql(dsnCompType, dsnCompStr, File.ReadAllText(Path.Combine(sComponentPath, "seed.sql"))))
        Return Reopen(vochType, linkDoc)
    End Function

    ' Opens the screen on the database as it is; sAccess is the user's rights, and no year tag.
    Function Reopen(ByVal vochType As String, ByVal linkDoc As String, Optional ByVal access As String = "1111") As POUpdtPUR
        Start.SetSession({vochType, "Purchase Entry", linkDoc})
        sAccess = access
        sYearTag = ""
        Seen.Clear() : Answers.Clear() : Answered.Clear()
        Ticker.Stop() : Ticker.Start()
        Dim frm As New POUpdtPUR
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ' New, then a purchase of 10 x 12.50 of item 1 (5% tax) in batch B7 from vendor 2001, with
    ' 20 of cartage: a bill of 151.25, not yet saved.
    Sub EnterPurchase(ByVal frm As POUpdtPUR)
        frm.cmdNew.PerformClick()
        frm.corrcode.Text = "2001"
        Raise(frm.corrcode, "OnLostFocus", EventArgs.Empty)
        frm.BAdd1.PerformClick()
        EditCell(frm, 0, "itemcode", "1")
        EditCell(frm, 0, "itembatchno", "B7")
        frm.DataGridView1.Rows(0).Cells("expdate").Value = "20271130"
        EditCell(frm, 0, "qty", "10")
        EditCell(frm, 0, "rate", "12.5")
        frm.cartcode.Text = "3001"
        frm.cartamnt.Text = "20"
    End Sub

    ' Opens the screen on a saved purchase, voucher 1, in view mode.
    Function OpenSaved() As POUpdtPUR
        Dim frm = OpenScreen()
        EnterPurchase(frm)
        frm.cmdSav.PerformClick()
        Return frm
    End Function

    Function Scalar(ByVal mQuery As String) As String
        Return CStr(getdata(dsnCompType, dsnCompStr, mQuery).Rows(0).Item(0))
    End Function

    ' Queues answers for the next modal dialogs, one each, in the order they open. A dialog that
    ' finds no answer is closed; either way its text goes to Seen.
    Sub Answer(ByVal ParamArray handlers() As Action(Of Form))
        For Each handler In handlers
            Answers.Enqueue(handler)
        Next
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        For Each f As Form In Application.OpenForms
            If f.Modal And f.Visible And Not Answered.Contains(f) Then
                Answered.Add(f)
                Dim msg As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                Seen.Add(If(msg Is Nothing, f.GetType().Name, CStr(msg.GetValue(f))))
                If Answers.Count > 0 Then Answers.Dequeue()(f) Else f.Close()
                Return
            End If
        Next
    End Sub

    ' Answers: a button of a message box, a row of a lookup list, or a key.
    Function Click(ByVal caption As String) As Action(Of Form)
        Return Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = caption).PerformClick()
    End Function

    Function Pick(ByVal column As String, ByVal value As String) As Action(Of Form)
        Return Sub(f)
                   Dim grid As DataGridView = CType(f, MasterHelp).DataGridView1
                   Dim row = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(column).Value) = value)
                   grid.CurrentCell = row.Cells(0)
                   Raise(grid, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, row.Index))
               End Sub
    End Function

    Function Press(ByVal key As Keys) As Action(Of Form)
        Return Sub(f) f.GetType().GetMethod("ProcessCmdKey", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {New Message(), key})
    End Function

    ' Raises an event of a control through its own On... method, as the control does itself.
    Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

    ' Types a value into a grid cell: the cell becomes current, is edited and the edit ends.
    Sub EditCell(ByVal frm As POUpdtPUR, ByVal row As Integer, ByVal column As String, ByVal value As String)
        With frm.DataGridView1
            .CurrentCell = .Rows(row).Cells(column)
            .BeginEdit(True)
            .EditingControl.Text = value
            .EndEdit()
        End With
    End Sub

    ' Clicks a cell of the grid, a ">" button among them.
    Sub ClickCell(ByVal frm As POUpdtPUR, ByVal row As Integer, ByVal column As String)
        With frm.DataGridView1
            .CurrentCell = .Rows(row).Cells(column)
            Raise(frm.DataGridView1, "OnCellClick", New DataGridViewCellEventArgs(.CurrentCell.ColumnIndex, row))
        End With
    End Sub

    Function Cell(ByVal frm As POUpdtPUR, ByVal row As Integer, ByVal column As String) As Object
        Return frm.DataGridView1.Rows(row).Cells(column).Value
    End Function

End Module
