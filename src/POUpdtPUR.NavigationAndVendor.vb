' Loads and edits records on the POUpdtPUR form. Find, Previous and Next each put a voucher number
' in vochno and call InitReco to load it. Previous and Next ask glmast for the nearest voucher
' number below or above the current one, within the same branch and voucher type, and can be
' limited to recent dates. The edit events run only while AddMode is 1 or more. In that case an
' account code fills name, address and phone from glaccts, and grid row changes and cartamnt edits
' call RefrTotal. Resize keeps the tab control and grid fitted to their panels.
Imports MySql.Data.MySqlClient
Imports System.Data
Imports System.Data.Odbc
Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

#Region "Buttons"

    Private Sub cmdrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRev.Click
        ' VariantType.Empty is 0, so AddMode drops below 1 and the edit events below stop acting
        ' on the reloaded record.
        CurRec = VariantType.Empty : AddMode = VariantType.Empty
        InitReco()
    End Sub

    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click
        TabControl1.SelectedTab = TabPage1
        Dim retStr As String = ""
        retStr = HelpShow("vochno", Me.Name, vochtype.Text, "vochno", val(brancode.Text), "")
        ' Len of the trimmed text is used as a Boolean: any non-zero length is True. A blank
        ' return leaves the current record loaded.
        If Len(Trim(retStr)) Then
            vochno.Text = retStr
            AddMode = VariantType.Empty
            InitReco()
        End If
    End Sub

    Private Sub cmdPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrev.Click
        TabControl1.SelectedTab = TabPage1
        Dim mChNo As String = "" : Dim mLimitDate As Date

        Dim mDt As DataTable
        ' max(vochno) over numbers below the current one gives the nearest earlier voucher. Quotes
        ' are doubled so that a quote in the text cannot end the SQL literal.
        mQuery = "select max(vochno) as vochno From glmast" & sYearTag & " where brancode=" & Val(brancode.Text) & " and vochtype='" & Replace(vochtype.Text, "'", "''") & "' and "
        mQuery = mQuery & "vochno<'" & Replace(vochno.Text, "'", "''") & "' "
        ' A value of 0 means no date limit. With 30, only vouchers dated within the last 30 days
        ' from now are considered, so older neighbours are skipped.
        If sReportLimitDays <> 0 Then
            mLimitDate = Now.AddDays(-sReportLimitDays)
            mQuery = mQuery & "and vochdate>='" & Format(mLimitDate, sDtQuery) & "' "
        End If
        mDt = getdata(dsnCompType, dsnCompStr, mQuery)
        ' An aggregate over no matching rows still returns one row holding NULL. The NULL and
        ' blank checks below are what stop navigation at the first record.
        If mDt.Rows.Count <= 0 Then Exit Sub
        mChNo = IIf(IsDBNull(mDt.Rows(0).Item("vochno")), "", mDt.Rows(0).Item("vochno"))
        If Len(Trim(mChNo)) = 0 Then Exit Sub
        vochno.Text = mChNo
        AddMode = VariantType.Empty
        InitReco()
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        TabControl1.SelectedTab = TabPage1
        Dim mChNo As String = "" : Dim mLimitDate As Date
        Dim mDt As DataTable
        ' Mirrors Previous, using min and > to find the nearest later voucher under the same
        ' branch, type and date limits.
        mQuery = "select min(vochno) as vochno From glmast" & sYearTag & " where brancode=" & Val(brancode.Text) & " and vochtype='" & Replace(vochtype.Text, "'", "''") & "' and "
        mQuery = mQuery & "vochno>'" & Replace(vochno.Text, "'", "''") & "' "

        If sReportLimitDays <> 0 Then
            mLimitDate = Now.AddDays(-sReportLimitDays)
            mQuery = mQuery & "and vochdate>='" & Format(mLimitDate, sDtQuery) & "' "
        End If

        mDt = getdata(dsnCompType, dsnCompStr, mQuery)
        If mDt.Rows.Count <= 0 Then Exit Sub
        mChNo = IIf(IsDBNull(mDt.Rows(0).Item("vochno")), "", mDt.Rows(0).Item("vochno"))
        If Len(Trim(mChNo)) = 0 Then Exit Sub
        vochno.Text = mChNo
        AddMode = VariantType.Empty
        InitReco()
    End Sub

#End Region

#Region "Events"

    Private Sub cartamnt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cartamnt.TextChanged
        ' Totals are recalculated only while editing. Loading a record in view mode changes
        ' cartamnt without calling RefrTotal.
        If Not (AddMode < 1) Then
            RefrTotal()
        End If
    End Sub

    Private Sub h_corrcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles h_corrcode.Click
        If Not AddMode < 1 Then
            corrcode.Text = HelpShow("acctcode", Me.Name, corrcode.Text, "acctcode", val(brancode.Text), "")
            corrcode.Focus()
        End If
    End Sub

    Private Sub corrcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles corrcode.KeyDown
        If Not AddMode < 1 Then
            If (e.KeyCode = Keys.F2) Then
                corrcode.Text = HelpShow("acctcode", Me.Name, corrcode.Text, "acctcode", val(brancode.Text), "")
                corrcode.Focus()
            End If
        End If
    End Sub

    Private Sub corrcode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles corrcode.LostFocus
        ' Outside edit mode the code is not validated and the party fields are left as loaded.
        If AddMode < 1 Then GoTo SkipCheckKey
        ' Only the name is cleared up front. A code that matches no account also clears address and
        ' phone, and is refused with a message. Focus is not put back: a Focus call inside LostFocus
        ' raises LostFocus again, and the message would repeat without end.
        prtyname.Text = ""
        Dim mDt As DataTable
        ' A blank code skips the lookup, so the name stays blank while address and phone keep
        ' their old values.
        If Len(Trim(corrcode.Text)) Then
            mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(brancode.Text) & " and acctcode='" & Replace(corrcode.Text, "'", "''") & "' "
            mDt = getdata(dsnCompType, dsnCompStr, mQuery)
            If mDt.Rows.Count >= 1 Then
                prtyname.Text = IIf(IsDBNull(mDt.Rows(0).Item("acctdesc")), "", mDt.Rows(0).Item("acctdesc"))
                address.Text = IIf(IsDBNull(mDt.Rows(0).Item("address")), "", mDt.Rows(0).Item("address"))
                telno.Text = IIf(IsDBNull(mDt.Rows(0).Item("telno")), "", mDt.Rows(0).Item("telno"))
            Else
                address.Text = "" : telno.Text = ""
                MsgBox("Invalid Code, Please re-enter correct one!")
            End If
        End If
SkipCheckKey:
    End Sub

    Private Sub POUpdtPUR_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Each size assignment is tried even if an earlier one raises an error.
        On Error Resume Next
        TabControl1.Width = Panel2.Width - 5
        TabControl1.Height = Panel2.Height - 5
        TabControl1.Left = 0
        TabControl1.Top = 0
        DataGridView1.Width = Panel4.Width - 10
        DataGridView1.Height = Panel4.Height - 10
        DataGridView1.Top = 0
        DataGridView1.Left = 0
        On Error GoTo 0
    End Sub

    Private Sub BAdd1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAdd1.Click
        On Error Resume Next
        With DataGridView1

            ' The serial number is worked out before the add: with 3 rows, the new row gets 4. The
            ' default location code and description are then copied into the last row.
            .Rows.Add(New Object() {DataGridView1.Rows.Count + 1})
            .Rows(DataGridView1.Rows.Count - 1).Cells("locacode").Value = mlocacode_defa
            .Rows(DataGridView1.Rows.Count - 1).Cells("locadesc").Value = mlocadesc_defa
        End With
        On Error GoTo 0

        DataGridView1.Focus()
    End Sub

    Private Sub BDel1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BDel1.Click
        On Error Resume Next
        ' The grid's placeholder new row is never removed. If there is no current row, the error
        ' is ignored by On Error Resume Next.
        If Not DataGridView1.CurrentRow.IsNewRow Then
            DataGridView1.Rows.Remove(DataGridView1.CurrentRow)
        End If
        On Error GoTo 0
        ' Runs after the removal, so totals reflect only the remaining rows.
        RefrTotal()
    End Sub

#End Region

End Class
