' Recomputes the voucher's totals from the item grid and, in add or edit mode, spreads the invoice
' discount and cartage over the lines to set each line's cost value. It also lists the current
' item's stock by batch and runs the branch, copy, print and cartage-account handlers. The
' invoice-discount and cartage text boxes call RefrTotal on every change, but only while AddMode
' is 1 or more. RefrTotal can write invdisca itself, which fires its TextChanged handler and runs
' RefrTotal again.
Imports MySql.Data.MySqlClient
Imports System.Text.RegularExpressions

Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' RefrTotal sets this to the number of grid rows, counting one per row while it sums.
    ''' </summary>
    Dim mtranno As Integer

    Private Sub RefrTotal()
        ' Any error skips only the failing statement until error handling is turned off again at
        ' the end, so later totals are still computed.
        On Error Resume Next
        ' Totals start from zero and are read back through Val, so blank or non-numeric text
        ' counts as 0.
        tqty.Text = 0
        tamount.Text = 0
        tdiscamnt.Text = 0
        tstaxamnt.Text = 0
        tnetamnt.Text = 0
        nnetamnt.Text = 0
        mtranno = 0
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            mtranno = mtranno + 1

            tqty.Text = Val(tqty.Text) + Val(DataGridView1.Rows(i).Cells("qty").Value)
            tamount.Text = Val(tamount.Text) + Val(DataGridView1.Rows(i).Cells("amount").Value)
            tdiscamnt.Text = Val(tdiscamnt.Text) + Val(DataGridView1.Rows(i).Cells("discamnt").Value)
            tstaxamnt.Text = Val(tstaxamnt.Text) + Val(DataGridView1.Rows(i).Cells("staxamnt").Value)
        Next
        ' Example: amount 1000, line discount 50, tax 90 gives net 1040; invoice discount 40 gives
        ' 1000; cartage 25 gives a final 1025.
        tnetamnt.Text = Val(tamount.Text) - Val(tdiscamnt.Text) + Val(tstaxamnt.Text)
        gnetamnt.Text = Val(tnetamnt.Text) - Val(invdisca.Text)
        nnetamnt.Text = Val(gnetamnt.Text) + Val(cartamnt.Text)
        ' In add or edit mode, a nonzero discount percent overrides the discount amount. Writing
        ' invdisca re-enters this method only when the text actually changes, so the second pass
        ' stops.
        If AddMode >= 1 Then
            If Not (Val(invdiscp.Text) = 0) Then
                If Not (Val(tnetamnt.Text) = 0) Then
                    ' Example: net 1040 at 5 percent gives 52.00.
                    invdisca.Text = Math.Round(Val(tnetamnt.Text) * calcDiv(Val(invdiscp.Text), 100), 2)
                Else
                    invdisca.Text = 0
                End If
            End If
            ' These are computed again because invdisca may have just changed.
            tnetamnt.Text = Val(tamount.Text) - Val(tdiscamnt.Text) + Val(tstaxamnt.Text)
            gnetamnt.Text = Val(tnetamnt.Text) - Val(invdisca.Text)
            nnetamnt.Text = Val(gnetamnt.Text) + Val(cartamnt.Text)
            'ADDITIONAL EXPENSE
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                ' Cleared on each call so repeated refreshes do not pile allocations on top of
                ' earlier ones.
                DataGridView1.Rows(i).Cells("othramnt").Value = 0
            Next

            'INVOICE DISCOUNT
            If Not (Val(invdisca.Text) = 0) Then
                Dim discp As Double
                Dim disc As Double
                Dim discm As Double
                discm = Val(invdisca.Text)
                ' The share rate is the invoice discount over the gross amount before line
                ' discounts. For example, a discount of 10 on three lines of 100 gives 3.33, 3.33
                ' and a remainder of 3.34, so the shares add up to the discount exactly.
                disc = calcDiv(Val(invdisca.Text), Val(tamount.Text))
                For i As Integer = 0 To DataGridView1.Rows.Count - 1
                    discp = Math.Round(disc * Val(DataGridView1.Rows(i).Cells("amount").Value), 2)
                    ' The last row takes whatever is left, which absorbs the rounding.
                    If i = DataGridView1.Rows.Count - 1 Then
                        discp = discm
                    End If
                    ' The discount is stored as a negative value, so the cartage added below nets
                    ' against it.
                    DataGridView1.Rows(i).Cells("othramnt").Value = discp * -1
                    discm = discm - discp
                Next
            End If

            'cartage
            If Not (Val(cartamnt.Text) = 0) Then
                Dim discp As Double
                Dim disc As Double
                Dim discm As Double
                discm = Val(cartamnt.Text)
                ' Cartage is spread the same way as the discount, but as a positive amount added
                ' to each row's discount share.
                disc = calcDiv(Val(cartamnt.Text), Val(tamount.Text))
                For i As Integer = 0 To DataGridView1.Rows.Count - 1
                    discp = Math.Round(disc * Val(DataGridView1.Rows(i).Cells("amount").Value), 2)
                    If i = DataGridView1.Rows.Count - 1 Then
                        discp = discm
                    End If
                    DataGridView1.Rows(i).Cells("othramnt").Value = Val(DataGridView1.Rows(i).Cells("othramnt").Value) + discp
                    discm = discm - discp
                Next
            End If

            'COST RATE
            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                ' Line cost is the line net amount plus its share of cartage less its share of
                ' invoice discount.
                DataGridView1.Rows(i).Cells("itemconsprice").Value = Val(DataGridView1.Rows(i).Cells("netamnt").Value) + Val(DataGridView1.Rows(i).Cells("othramnt").Value)
            Next

        End If
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Changes made outside add or edit mode leave the totals as loaded.
    ''' </summary>
    Private Sub cartamnt_TextChanged_1(sender As System.Object, e As System.EventArgs) Handles cartamnt.TextChanged
        If AddMode >= 1 Then
            RefrTotal()
        End If
    End Sub

    Private Sub ExitToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles ExitToolStripMenuItem2.Click
        Me.Close()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills GridStock with one row per batch for the item, sums the stock into stockqty, then
    ''' loads the packing unit from the item master.
    ''' </summary>
    Private Sub ShowStock()
        Dim DtStt As DataTable
        ' Batch stock is inward costqty minus consumed qty, with the batch's cost rate: its inward
        ' cost amount over its inward qty. Sorting is by expdate, newest first.
        mQuery = "select dt.itembatchno,dt.mrprate,dt.expdate,dt.batchid,dt.sysbatchid,sum(isnull(dt.Stock,0)) as Stock,x.costrate from ("
        ' Inward rows add their costqty, and consumption rows below add their qty as a negative.
        ' The outer query sums the two per batch.
        mQuery = mQuery & "select a.itembatchno,a.mrprate,a.expdate,a.batchid,a.sysbatchid,sum(isnull(a.costqty,0)) as Stock "
        mQuery = mQuery & "from ictraninw" & sYearTag & " a "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.itemcode=" & Val(itemcode.Text) & " "
        mQuery = mQuery & "group by a.itembatchno,a.mrprate,a.expdate,a.batchid,a.sysbatchid "
        mQuery = mQuery & "union all "
        mQuery = mQuery & "select a.itembatchno,a.mrprate,a.expdate,a.batchid,a.sysbatchid,sum(isnull(a.qty,0)*-1) as Stock "
        mQuery = mQuery & "from ictrancns" & sYearTag & " a "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.itemcode=" & Val(itemcode.Text) & " "
        mQuery = mQuery & "group by a.itembatchno,a.mrprate,a.expdate,a.batchid,a.sysbatchid "
        mQuery = mQuery & ") dt "
        ' The cost rate is total cost amount over total cost quantity per sysbatchid across the
        ' whole inward table for the year, rounded to four places.
        mQuery = mQuery & "left join (select sysbatchid,round(sum(isnull(costamnt,0))/sum(isnull(costqty,0)),4) as costrate from ictraninw" & sYearTag & " group by sysbatchid) x on x.sysbatchid=dt.sysbatchid "
        mQuery = mQuery & "group by dt.itembatchno,dt.mrprate,dt.expdate,dt.batchid,dt.sysbatchid,x.costrate "
        mQuery = mQuery & "order by 3 desc,1,2,4,5 "
        DtStt = getdata(dsnCompType, dsnCompStr, mQuery)
        GridStock.DataSource = DtStt
        GridStock.Refresh()
        With GridStock
            .Columns("Stock").Width = 100
        End With

        Dim i As Integer
        stockqty.Text = 0
        ' Null stock rows are skipped. The text is turned back into a number for each addition.
        For i = 0 To DtStt.Rows.Count - 1
            If Not IsDBNull(DtStt.Rows(i)("Stock")) Then
                stockqty.Text = stockqty.Text + Val(DtStt.Rows(i)("Stock"))
            End If
        Next

        ' Only an item that is not cancelled and not inactive fills pkngunit; otherwise the field
        ' keeps its value.
        mQuery = "Select a.* "
        mQuery = mQuery & "from icitems" & sYearTag & " a "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
        mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
        mQuery = mQuery & "and a.itemcode=" & Val(itemcode.Text) & " "
        Dim aDataTable As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
        If aDataTable.Rows.Count > 0 Then
            If IsDBNull(aDataTable.Rows(0)("itemcode")) Then Exit Sub
            On Error Resume Next
            If IsDBNull(aDataTable.Rows(0)("pkngunit")) Then
            Else
                pkngunit.Text = Trim(aDataTable.Rows(0)("pkngunit"))
            End If
            On Error GoTo 0
        End If
    End Sub

    Private Sub cmdSwBranch_Click(sender As System.Object, e As System.EventArgs) Handles cmdSwBranch.Click
        Dim RetStr As String
        Dim tDataTable As DataTable
        Dim bcode As Integer
        Dim bdesc As String
        ' The branch can be switched only while no record is being added or edited.
        If AddMode <= 0 Then
            RetStr = HelpModule.HelpShow("brancode", Me.Name, brancode.Text, "brancode", CInt(Val(brancode.Text)), "")
            If Len(Trim(RetStr)) > 0 Then
                brancode.Text = RetStr
                bcode = Val(brancode.Text)
                'get brancode
                bdesc = ""
                tDataTable = GetADBranches(brancode.Text)
                If tDataTable.Rows.Count > 0 Then
                    If IsDBNull(tDataTable.Rows(0)("brandesc")) Then
                    Else
                        bdesc = Trim(tDataTable.Rows(0)("brandesc"))
                    End If
                End If
                cmdSwBranch.Text = bcode & " - " & bdesc

                'initially set mode null
                AddMode = VariantType.Empty
                ' Both return to VariantType.Empty, which is 0, so the AddMode checks elsewhere
                ' treat the form as idle before InitReco runs.
                CurRec = VariantType.Empty
                InitReco()
            End If
        End If
    End Sub

    Private Sub invdiscp_TextChanged(sender As System.Object, e As System.EventArgs) Handles invdiscp.TextChanged
        If AddMode >= 1 Then
            RefrTotal()
        End If
    End Sub

    Private Sub invdisca_TextChanged(sender As System.Object, e As System.EventArgs) Handles invdisca.TextChanged
        If AddMode >= 1 Then
            RefrTotal()
        End If
    End Sub

    Private Sub cmdCopy_Click(sender As System.Object, e As System.EventArgs) Handles cmdCopy.Click
        TabControl1.SelectedTab = TabPage1
        ' An idle form becomes a new voucher: AddMode is set to VariantType.Null, which is 1, and
        ' that enables the AddMode >= 1 handlers. A form already in a mode only has ActiForm
        ' called.
        If AddMode = VariantType.Empty Then
            vochno.Text = "**NEW**"
            CurRec = VariantType.Empty
            vochdate.Value = Now
            AddMode = VariantType.Null
        End If
        ActiForm()
    End Sub


    Private Sub h_cartcode_Click(sender As System.Object, e As System.EventArgs) Handles h_cartcode.Click
        If AddMode >= 1 Then
            ' The account lookup is limited to the current branch. CInt needs brancode to hold a
            ' number.
            cartcode.Text = HelpModule.HelpShow("acctcode", Me.Name, cartcode.Text, "acctcode", CInt(brancode.Text), "")
            cartcode.Focus()
        End If
    End Sub

    Private Sub cartcode_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cartcode.KeyDown
        If AddMode >= 1 Then
            If e.KeyCode = Keys.F2 Then
                cartcode.Text = HelpModule.HelpShow("acctcode", Me.Name, cartcode.Text, "acctcode", CInt(brancode.Text), "")
                cartcode.Focus()
            End If
        End If
    End Sub

    Private Sub cartcode_LostFocus(sender As Object, e As System.EventArgs) Handles cartcode.LostFocus
        cartdesc.Text = ""
        If Not (Len(Trim(cartcode.Text)) = 0) Then
            ' Single quotes in the code are doubled so the text stays inside its SQL literal.
            mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(brancode.Text) & " and acctcode='" & Replace(cartcode.Text, "'", "''") & "' "
            Dim mDt As DataTable
            mDt = getdata(dsnCompType, dsnCompStr, mQuery)
            If mDt.Rows.Count >= 1 Then
                ' A missing code is reported only in add or edit mode. In both cases the
                ' description stays empty.
                cartdesc.Text = IIf(IsDBNull(mDt.Rows(0)("acctdesc")), "", mDt.Rows(0)("acctdesc"))
            ElseIf AddMode >= 1 Then
                ' As for the vendor code, the focus is not put back.
                MsgBox("Invalid Code, Please re-enter correct one!")
            End If
        End If
    End Sub

    Private Sub cmdPrint_Click(sender As System.Object, e As System.EventArgs) Handles cmdPrint.Click
        Dim strHTTP As String
        TabControl1.SelectedTab = TabPage1
        Me.Cursor = Cursors.AppStarting
        ' The report is built as HTML and shown in a modal browser dialog, which is disposed once
        ' it closes.
        strHTTP = ConvertToHtmlFile_with_Images()

        Me.Cursor = Cursors.Default

        With New ShowHTMLRpt
            .WebBrowser1.DocumentText = strHTTP
            .ShowDialog()
            .Dispose()
        End With
    End Sub

End Class
