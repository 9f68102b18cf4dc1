' Loads the lines of one voucher from ictran, joined to icloca and icitems, into DataGridView1,
' and handles the grid's events. The query is keyed by the brancode, vochtype and vochno fields on
' the form. The click, cell and key handlers act only while AddMode is 1 or more, copying row
' values into the form's fields or passing a row index to Datagridupdate1. Deleting a row always
' calls RefrTotal, whatever the mode.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Math

Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Clears the grid and runs SetupGridView1 before any Rows.Add, so old rows are gone before the
    ''' voucher's lines are added again.
    ''' </summary>
    Private Sub PopulateDataGridView()

        DataGridView1.Rows.Clear()

        SetupGridView1()

        mQuery = "select a.*,b.locadesc,c.itemdesc,c.pkngunit,c.itemexpiry "

        mQuery = mQuery + "from ((ictran a "

        mQuery = mQuery + "left join icloca b on b.brancode=a.brancode and b.locacode=a.locacode) "

        mQuery = mQuery + "left join icitems c on c.itemcode=a.itemcode) "

        ' Val turns the branch text into a number, so "12A" gives 12 and empty text gives 0. The
        ' text keys double each quote, so O'Neil is sent as O''Neil.
        mQuery = mQuery + "where a.brancode=" & Val(brancode.Text) & " "

        mQuery = mQuery & "and a.vochtype='" & Replace(Trim(vochtype.Text), "'", "''") & "' and a.vochno='" & Replace(Trim(vochno.Text), "'", "''") & "' "

        ' Sorting by tranno makes the grid show the lines in transaction number order.
        mQuery = mQuery + "order by a.brancode,a.vochtype,a.vochno,a.tranno "

        Dim MyTable As DataTable = DBFunctions.getdata(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery)

        ' Result holds 26 values, indices 0 to 25, and Rows.Add fills the columns by position. The
        ' array is reused for every row, but every index is set on each pass, so no value carries
        ' over from one row to the next.
        Dim i As Integer, Result(25) As String

        For i = 0 To MyTable.Rows.Count - 1

            ' Rows with a null itemcode are skipped, but Result(0) still uses the loop index. If
            ' the second row is skipped, the numbers shown are 1, 3 and so on.
            If Not IsDBNull(MyTable.Rows(i).Item("itemcode")) Then

                Result(0) = i + 1
                ' IIf evaluates both branches every time. Null text columns become "" or a single
                ' space, and null numeric columns become 0.
                Result(1) = IIf(IsDBNull(MyTable.Rows(i).Item("locacode")), 0, MyTable.Rows(i).Item("locacode"))
                Result(2) = ""
                Result(3) = IIf(IsDBNull(MyTable.Rows(i).Item("locadesc")), " ", MyTable.Rows(i).Item("locadesc"))
                Result(4) = IIf(IsDBNull(MyTable.Rows(i).Item("itemcode")), "", MyTable.Rows(i).Item("itemcode"))
                Result(5) = ""
                Result(6) = IIf(IsDBNull(MyTable.Rows(i).Item("itemdesc")), " ", MyTable.Rows(i).Item("itemdesc"))
                Result(7) = IIf(IsDBNull(MyTable.Rows(i).Item("pkngunit")), " ", MyTable.Rows(i).Item("pkngunit"))
                Result(8) = IIf(IsDBNull(MyTable.Rows(i).Item("itemexpiry")), " ", MyTable.Rows(i).Item("itemexpiry"))
                Result(9) = IIf(IsDBNull(MyTable.Rows(i).Item("itembatchno")), "", MyTable.Rows(i).Item("itembatchno"))
                Result(10) = ""
                Result(11) = IIf(IsDBNull(MyTable.Rows(i).Item("mrprate")), "", MyTable.Rows(i).Item("mrprate"))
                Result(12) = IIf(IsDBNull(MyTable.Rows(i).Item("expdate")), "", MyTable.Rows(i).Item("expdate"))
                Result(13) = ""
                Result(14) = IIf(IsDBNull(MyTable.Rows(i).Item("batchid")), "", MyTable.Rows(i).Item("batchid"))
                Result(15) = IIf(IsDBNull(MyTable.Rows(i).Item("sysbatchid")), "", MyTable.Rows(i).Item("sysbatchid"))
                Result(16) = IIf(IsDBNull(MyTable.Rows(i).Item("qty")), 0, MyTable.Rows(i).Item("qty"))
                Result(17) = IIf(IsDBNull(MyTable.Rows(i).Item("rate")), 0, MyTable.Rows(i).Item("rate"))
                Result(18) = IIf(IsDBNull(MyTable.Rows(i).Item("amount")), 0, MyTable.Rows(i).Item("amount"))
                Result(19) = IIf(IsDBNull(MyTable.Rows(i).Item("discpct")), 0, MyTable.Rows(i).Item("discpct"))
                Result(20) = IIf(IsDBNull(MyTable.Rows(i).Item("discamnt")), 0, MyTable.Rows(i).Item("discamnt"))

                Result(21) = IIf(IsDBNull(MyTable.Rows(i).Item("staxpct")), 0, MyTable.Rows(i).Item("staxpct"))
                Result(22) = IIf(IsDBNull(MyTable.Rows(i).Item("staxamnt")), 0, MyTable.Rows(i).Item("staxamnt"))

                Result(23) = IIf(IsDBNull(MyTable.Rows(i).Item("netamnt")), 0, MyTable.Rows(i).Item("netamnt"))
                Result(24) = IIf(IsDBNull(MyTable.Rows(i).Item("othramnt")), 0, MyTable.Rows(i).Item("othramnt"))
                Result(25) = IIf(IsDBNull(MyTable.Rows(i).Item("itemconsprice")), 0, MyTable.Rows(i).Item("itemconsprice"))

                DataGridView1.Rows.Add(Result)

            End If

        Next

    End Sub

    Private Sub DataGridView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Click

        ' If CurrentRow is Nothing or a cell cannot be assigned, the error is ignored and the
        ' remaining lines still run, ShowStock included.
        On Error Resume Next

        If AddMode >= 1 Then

            locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
            itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
            itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value

            ShowStock()

        End If

        On Error GoTo 0

    End Sub

    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError

        ' Handling DataError and cancelling it stops the grid from showing its own error dialog
        ' for a bad cell value.
        e.Cancel = True

    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

        If AddMode >= 1 Then

            ' A click passes False as the third argument and an end-edit passes True. A header
            ' click gives a RowIndex of -1, and that value is passed on unchanged.
            Datagridupdate1(e.RowIndex, False, False)

        End If

    End Sub

    Private Sub DataGridView1_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit

        If AddMode >= 1 Then

            Datagridupdate1(e.RowIndex, False, True)

        End If

    End Sub

    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown

        If AddMode >= 1 Then

            Select Case e.KeyCode

                Case Keys.F2

                    ' F2 always passes row 0 with both flags set to True, whichever row is
                    ' current.
                    Datagridupdate1(0, True, True)

            End Select

        End If

    End Sub


    Private Sub DataGridView1_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridView1.UserDeletedRow

        ' This runs with no AddMode check, so the totals are recalculated after any delete the
        ' user makes.
        RefrTotal()

    End Sub
End Class
