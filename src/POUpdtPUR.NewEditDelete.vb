Imports MySql.Data.MySqlClient
Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the header boxes for the current mode, then looks up account names and reloads the
    ''' lines grid and totals. For a saved voucher the header is first cleared, then read back from
    ''' glmast for this branch, voucher type and number.
    ''' </summary>
    Private Sub RefrForm()
        Dim dtTemp As DataTable
        ' And binds tighter than Or, so this block runs when AddMode is vbEmpty (0), or when
        ' AddMode is vbNull (1) with CurRec 0. With AddMode 1 and CurRec above 0, the header boxes
        ' keep their current values.
        If AddMode = vbEmpty Or AddMode = vbNull And CurRec = vbEmpty Then

            ' Clearing first means a glmast column read back below as DBNull, such as invdisca or
            ' invdiscp, stays at these defaults.
            Me.isCancel.Visible = False
            Me.txtMessage.Text = ""
            Me.corrcode.Text = ""
            Me.prtyname.Text = ""
            Me.address.Text = ""
            Me.telno.Text = ""
            Me.tqty.Text = 0
            Me.tamount.Text = 0
            Me.tdiscamnt.Text = 0
            Me.tstaxamnt.Text = 0
            Me.tnetamnt.Text = 0
            Me.cartcode.Text = ""
            Me.cartdesc.Text = ""
            Me.cartamnt.Text = 0
            Me.remarks.Text = ""
            Me.invdiscp.Text = 0
            Me.invdisca.Text = 0
            Me.nnetamnt.Text = 0
            Me.refno.Text = ""
            ' CurRec of 0 or less means no saved voucher. In new-entry mode the number shows the
            ' placeholder "**NEW**" and the date is set from mCurrDate.
            If CurRec <= 0 Then
                If AddMode = vbNull Then
                    Me.vochno.Text = "**NEW**"
                    Me.vochdate.Value = Format(mCurrDate, sDTDefaultFMT)
                End If
            Else
                ' A blank voucher number skips the glmast read, leaving the cleared header in
                ' place.
                If Len(Trim(Me.vochno.Text)) <> 0 Then
                    Me.mQuery = "Select * from glmast" & sYearTag & " where brancode=" & Val(Me.brancode.Text)
                    Me.mQuery &= " and vochtype='" & Replace(Me.vochtype.Text, "'", "''") & "' and vochno='" & Replace(Me.vochno.Text, "'", "''") & "' "
                    dtTemp = getdata(dsnCompType, dsnCompStr, Me.mQuery)
                    ' Only the first matching row is used. With no match, the cleared values stay.
                    If dtTemp.Rows.Count >= 1 Then
                        ' A voucher counts as cancelled when iscancel is above 0; DBNull, 0 or a
                        ' negative value hide the marker. ButtRefr reads this visibility when
                        ' enabling edit, delete and print.
                        Me.isCancel.Visible = IIf(IsDBNull(dtTemp.Rows(0).Item("iscancel")), False, IIf(dtTemp.Rows(0).Item("iscancel") <= 0, False, True))
                        Me.vochno.Text = IIf(IsDBNull(dtTemp.Rows(0).Item("vochno")), "", dtTemp.Rows(0).Item("vochno"))
                        Me.vochdate.Value = Format(dtTemp.Rows(0).Item("vochdate"), sDTDefaultFMT)
                        Me.corrcode.Text = IIf(IsDBNull(dtTemp.Rows(0).Item("corrcode")), "", dtTemp.Rows(0).Item("corrcode"))
                        Me.prtyname.Text = IIf(IsDBNull(dtTemp.Rows(0).Item("prtyname")), "", dtTemp.Rows(0).Item("prtyname"))
                        Me.address.Text = IIf(IsDBNull(dtTemp.Rows(0).Item("address")), "", dtTemp.Rows(0).Item("address"))
                        Me.telno.Text = IIf(IsDBNull(dtTemp.Rows(0).Item("telno")), "", dtTemp.Rows(0).Item("telno"))
                        If IsDBNull(dtTemp.Rows(0).Item("cartcode")) Then
                            Me.cartcode.Text = ""
                        Else
                            Me.cartcode.Text = dtTemp.Rows(0).Item("cartcode")
                        End If
                        If IsDBNull(dtTemp.Rows(0).Item("cartamnt")) Then
                            Me.cartamnt.Text = 0
                        Else
                            Me.cartamnt.Text = dtTemp.Rows(0).Item("cartamnt")
                        End If
                        If IsDBNull(dtTemp.Rows(0).Item("remarks")) Then
                            Me.remarks.Text = ""
                        Else
                            Me.remarks.Text = dtTemp.Rows(0).Item("remarks")
                        End If

                        If IsDBNull(dtTemp.Rows(0).Item("invdisca")) Then
                        Else
                            Me.invdisca.Text = Val(dtTemp.Rows(0).Item("invdisca"))
                        End If

                        If IsDBNull(dtTemp.Rows(0).Item("invdiscp")) Then
                        Else
                            Me.invdiscp.Text = Val(dtTemp.Rows(0).Item("invdiscp"))
                        End If
                        If IsDBNull(dtTemp.Rows(0).Item("refno")) Then
                            Me.refno.Text = ""
                        Else
                            Me.refno.Text = dtTemp.Rows(0).Item("refno")
                        End If
                    End If
                End If
            End If
        End If
        ' This lookup runs in every mode. When the account code is found in glaccts, its
        ' description, address and phone replace the values read from glmast. When it is not
        ' found, those boxes keep what they had.
        Me.mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(Me.brancode.Text)
        Me.mQuery &= " and acctcode='" & Replace(Me.corrcode.Text, "'", "''") & "' "
        dtTemp = getdata(dsnCompType, dsnCompStr, Me.mQuery)
        If dtTemp.Rows.Count >= 1 Then
            Me.prtyname.Text = IIf(IsDBNull(dtTemp.Rows(0).Item("acctdesc")), "", dtTemp.Rows(0).Item("acctdesc"))
            Me.address.Text = IIf(IsDBNull(dtTemp.Rows(0).Item("address")), "", dtTemp.Rows(0).Item("address"))
            Me.telno.Text = IIf(IsDBNull(dtTemp.Rows(0).Item("telno")), "", dtTemp.Rows(0).Item("telno"))
        End If
        ' The cartage account description comes only from glaccts; the glmast read does not fill
        ' it.
        Me.mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(Me.brancode.Text)
        Me.mQuery &= " and acctcode='" & Replace(Me.cartcode.Text, "'", "''") & "' "
        dtTemp = getdata(dsnCompType, dsnCompStr, Me.mQuery)
        If dtTemp.Rows.Count >= 1 Then
            Me.cartdesc.Text = IIf(IsDBNull(dtTemp.Rows(0).Item("acctdesc")), "", dtTemp.Rows(0).Item("acctdesc"))
        End If
        ' ButtRefr uses this visibility when enabling edit and delete, so it must be set before
        ' the buttons are refreshed.
        Me.ReturnsExist.Visible = False
        ' The grid is repopulated before RefrTotal is called.
        PopulateDataGridView()
        Me.RefrTotal()
    End Sub

    ''' <summary>
    ''' Sets what can be typed and seen for the current AddMode. Below 1 the form is read-only and
    ''' the stock-pick controls are hidden; at 1 or above they open for entry.
    ''' </summary>
    Private Sub ActiForm()
        Me.TabControl1.SelectedTab = TabPage1
        If AddMode >= 1 Then
            Me.vochdate.Enabled = True
        Else
            Me.vochdate.Enabled = False
        End If
        Me.corrcode.ReadOnly = IIf(AddMode < 1, True, False)
        Me.h_corrcode.Enabled = IIf(AddMode < 1, False, True)
        Me.refno.ReadOnly = IIf(AddMode < 1, True, False)
        Me.cartcode.ReadOnly = IIf(AddMode < 1, True, False)
        Me.h_cartcode.Enabled = IIf(AddMode < 1, False, True)
        Me.cartamnt.ReadOnly = IIf(AddMode < 1, True, False)

        Me.txtlocacode.Visible = IIf(AddMode < 1, False, True)
        Me.locacode.Visible = IIf(AddMode < 1, False, True)
        Me.itemdesc.Visible = IIf(AddMode < 1, False, True)
        Me.itemcode.Visible = IIf(AddMode < 1, False, True)
        Me.GridStock.Visible = IIf(AddMode < 1, False, True)
        Me.txtstockqty.Visible = IIf(AddMode < 1, False, True)
        Me.stockqty.Visible = IIf(AddMode < 1, False, True)

        Me.remarks.ReadOnly = IIf(AddMode < 1, True, False)
        Me.txtlocacode.Visible = IIf(AddMode < 1, False, True)
        Me.locacode.Visible = IIf(AddMode < 1, False, True)
        Me.itemdesc.Visible = IIf(AddMode < 1, False, True)
        Me.itemcode.Visible = IIf(AddMode < 1, False, True)

        Me.txtstockqty.Visible = IIf(AddMode < 1, False, True)
        Me.stockqty.Visible = IIf(AddMode < 1, False, True)
        Me.pkngunit.Visible = IIf(AddMode < 1, False, True)
        Me.txtlocacode.Visible = IIf(AddMode < 1, False, True)
        Me.locacode.Visible = IIf(AddMode < 1, False, True)
        Me.itemdesc.Visible = IIf(AddMode < 1, False, True)
        Me.itemcode.Visible = IIf(AddMode < 1, False, True)
        Me.GridStock.Visible = IIf(AddMode < 1, False, True)
        Me.txtstockqty.Visible = IIf(AddMode < 1, False, True)
        Me.stockqty.Visible = IIf(AddMode < 1, False, True)

        Me.remarks.ReadOnly = IIf(AddMode < 1, True, False)
        Me.txtlocacode.Visible = IIf(AddMode < 1, False, True)
        Me.locacode.Visible = IIf(AddMode < 1, False, True)
        Me.itemdesc.Visible = IIf(AddMode < 1, False, True)
        Me.itemcode.Visible = IIf(AddMode < 1, False, True)
        Me.txtstockqty.Visible = IIf(AddMode < 1, False, True)
        Me.stockqty.Visible = IIf(AddMode < 1, False, True)

        Me.txtpkngunit.Visible = IIf(AddMode < 1, False, True)
        Me.pkngunit.Visible = IIf(AddMode < 1, False, True)
        Me.txtpkngunit.Visible = IIf(AddMode < 1, False, True)
        Me.txtpkngunit.Visible = IIf(AddMode < 1, False, True)
        Me.pkngunit.Visible = IIf(AddMode < 1, False, True)

        Me.DataGridView1.ReadOnly = IIf(AddMode < 1, True, False)
        Me.BAdd1.Enabled = IIf(AddMode < 1, False, True)
        Me.BDel1.Enabled = IIf(AddMode < 1, False, True)
        Me.invdisca.ReadOnly = IIf(AddMode < 1, True, False)
        Me.invdiscp.ReadOnly = IIf(AddMode < 1, True, False)
        ' Errors are ignored until On Error GoTo 0. A failing statement, such as reading a cell
        ' when the grid has no current row, is skipped and the next one runs.
        On Error Resume Next
        If AddMode >= 1 Then
            Me.locacode.Text = Me.DataGridView1.CurrentRow.Cells("locacode").Value
            Me.itemcode.Text = Me.DataGridView1.CurrentRow.Cells("itemcode").Value
            Me.itemdesc.Text = Me.DataGridView1.CurrentRow.Cells("itemdesc").Value
            Me.ShowStock()
        End If

        ' Normal error handling is restored before the buttons are refreshed.
        On Error GoTo 0
        Call Me.ButtRefr()
        ' In browse mode (AddMode 0), focus is not moved.
        If AddMode = vbEmpty Then Exit Sub
        If Me.vochdate.Enabled = True Then
            Me.vochdate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Disables every command except Exit, then re-enables by mode. Browse mode (AddMode 0) enables
    ''' navigation and the actions allowed by AlowAdd, AlowEdt, AlowDel and AlowPrnt. Any other mode
    ''' allows only Save and cmdRev alongside Exit.
    ''' </summary>
    Private Sub ButtRefr()
        Me.cmdNew.Enabled = False
        Me.cmdEdt.Enabled = False
        Me.cmdDel.Enabled = False
        Me.cmdSav.Enabled = False
        Me.cmdRev.Enabled = False
        Me.cmdExt.Enabled = True
        Me.cmdPrint.Enabled = False
        Me.cmdPrev.Enabled = False
        Me.cmdNext.Enabled = False
        Me.cmdCopy.Enabled = False
        Me.cmdSwBranch.Enabled = False
        If AddMode = vbEmpty Then
            Me.cmdSwBranch.Enabled = True
            Me.cmdNew.Enabled = AlowAdd
            ' Edit and delete need the permission flag, a loaded record (CurRec above 0), a
            ' voucher not marked cancelled, and ReturnsExist hidden. Print checks cancellation but
            ' not returns; Copy needs only CurRec above 0.
            Me.cmdEdt.Enabled = IIf(AlowEdt And CurRec > 0 And Me.isCancel.Visible = False And Me.ReturnsExist.Visible = False, True, False)
            Me.cmdDel.Enabled = IIf(AlowDel And CurRec > 0 And Me.isCancel.Visible = False And Me.ReturnsExist.Visible = False, True, False)
            Me.cmdCopy.Enabled = IIf(CurRec > 0, True, False)
            Me.cmdPrint.Enabled = IIf(AlowPrnt And CurRec > 0 And Me.isCancel.Visible = False, True, False)
            Me.cmdSav.Enabled = False
            Me.cmdRev.Enabled = False
            Me.cmdExt.Enabled = True
            Me.cmdPrev.Enabled = True
            Me.cmdNext.Enabled = True
        Else
            Me.cmdSav.Enabled = True
            Me.cmdRev.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Starts a new voucher only from browse mode, setting AddMode 1 and CurRec 0 before InitReco.
    ''' In any other mode the click just selects the first tab.
    ''' </summary>
    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        Me.TabControl1.SelectedTab = TabPage1
        If AddMode = vbEmpty Then
            AddMode = vbNull
            CurRec = vbEmpty
            InitReco()
        Else
        End If
    End Sub

    ''' <summary>
    ''' Switches a browsed voucher into entry mode unless its stock batches are already used
    ''' elsewhere.
    ''' </summary>
    Private Sub cmdEdt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdt.Click
        Me.TabControl1.SelectedTab = TabPage1
        If AddMode = vbEmpty Then
            Dim dt As DataTable
            ' Counts non-cancelled ictrancns rows whose sysbatchid comes from this voucher's
            ' non-cancelled ictran rows. For example, one such row gives cnt 1, the message shows,
            ' and AddMode stays 0.
            Me.mQuery = "select count(*) as cnt from ictrancns where (iscancel is null or iscancel<=0) and "
            Me.mQuery &= "sysbatchid in(select x.sysbatchid from ictran x "
            Me.mQuery &= "where (x.iscancel is null or x.iscancel<=0) and x.brancode=" & Val(Me.brancode.Text) & " and "
            Me.mQuery &= "x.vochtype='" & Replace(Trim(Me.vochtype.Text), "'", "''") & "' and x.vochno='" & Replace(Trim(Me.vochno.Text), "'", "''") & "' "
            Me.mQuery &= ") "
            dt = getdata(dsnCompType, dsnCompStr, Me.mQuery)
            ' No result row, or a DBNull count, is treated as no use, and the edit proceeds.
            If dt.Rows.Count <= 0 Then
            Else
                If IsDBNull(dt.Rows(0).Item("cnt")) Then
                Else
                    If Val(dt.Rows(0).Item("cnt")) > 0 Then
                        MsgBox("Item - System Batch is in used, cannot edit/delete this Record")
                        Exit Sub
                    End If
                End If
            End If
            ' Edit sets the same AddMode value, 1, as a new entry, but leaves CurRec unchanged.
            AddMode = vbNull
        End If
        ' ActiForm runs even when AddMode was already non-zero, reapplying the entry-mode
        ' settings.
        Call Me.ActiForm()
    End Sub

    ''' <summary>
    ''' Cancels the voucher rather than deleting its rows. After the same batch-use check as edit
    ''' and a confirmation, it flags ictran, gltran and glmast as cancelled between BeginTran and
    ''' EndTran. It then rebuilds the ictraninw cost rows for the affected batches.
    ''' </summary>
    Private Sub cmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDel.Click
        Me.TabControl1.SelectedTab = TabPage1
        Dim dt As DataTable
        If AddMode = vbEmpty Then
            Me.mQuery = "select count(*) as cnt from ictrancns where (iscancel is null or iscancel<=0) and "
            Me.mQuery &= "sysbatchid in(select x.sysbatchid from ictran x "
            Me.mQuery &= "where (x.iscancel is null or x.iscancel<=0) and x.brancode=" & Val(Me.brancode.Text) & " and "
            Me.mQuery &= "x.vochtype='" & Replace(Trim(Me.vochtype.Text), "'", "''") & "' and x.vochno='" & Replace(Trim(Me.vochno.Text), "'", "''") & "' "
            Me.mQuery &= ") "
            dt = getdata(dsnCompType, dsnCompStr, Me.mQuery)
            If dt.Rows.Count <= 0 Then
            Else
                If IsDBNull(dt.Rows(0).Item("cnt")) Then
                Else
                    If Val(dt.Rows(0).Item("cnt")) > 0 Then
                        MsgBox("Item - System Batch is in used, cannot edit/delete this Record")
                        Exit Sub
                    End If
                End If
            End If

            ' While misErrors is above 0 from an earlier failure, the handler exits without a
            ' message.
            If misErrors > 0 Then Exit Sub
            Dim msgAns = MsgBox("Are You Sure, Cancel this document ?", MsgBoxStyle.YesNo, "Question")
            If msgAns <> MsgBoxResult.Yes Then
                Exit Sub
            End If
            misErrors = vbEmpty
            mErrMessage = ""
            BeginTran(dsnCompStr)
            ' Inventory lines are kept and flagged iscancel=1. The cost rebuild below relies on
            ' this flag to leave them out.
            Me.mQuery = "Update ictran" & sYearTag & " set "
            Me.mQuery &= "iscancel=1 "
            Me.mQuery &= "where brancode=" & Val(Me.brancode.Text) & " and vochtype='" & Replace(Me.vochtype.Text, "'", "''") & "' and vochno='" & Replace(Me.vochno.Text, "'", "''") & "' "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, Me.mQuery)
            ' gltran and glmast are updated only if every earlier statement returned an empty
            ' message.
            If Len(Trim(mErrMessage)) <= 0 Then
                Me.mQuery = "Update gltran" & sYearTag & " set "
                Me.mQuery &= "iscancel=1 "
                Me.mQuery &= "where brancode=" & Val(Me.brancode.Text) & " and vochtype='" & Replace(Me.vochtype.Text, "'", "''") & "' and vochno='" & Replace(Me.vochno.Text, "'", "''") & "' "
                mErrMessage = exec_sql(dsnCompType, dsnCompStr, Me.mQuery)
            End If

            If Len(Trim(mErrMessage)) <= 0 Then
                Me.mQuery = "Update glmast" & sYearTag & " set "
                Me.mQuery &= "iscancel=1,"
                Me.mQuery &= "cancuser='" & Replace(sUserId, "'", "''") & "',"
                ' The cancel time is stored as text to the minute.
                Me.mQuery &= "cancdttm='" & Format(Now, "yyyy/MM/dd HH:mm") & "' "
                Me.mQuery &= "where brancode=" & Val(Me.brancode.Text) & " and vochtype='" & Replace(Me.vochtype.Text, "'", "''") & "' and vochno='" & Replace(Me.vochno.Text, "'", "''") & "' "
                mErrMessage = exec_sql(dsnCompType, dsnCompStr, Me.mQuery)
            End If

            ' From here on, the ictraninw steps run whatever the earlier result. Each exec_sql
            ' result replaces mErrMessage, so the message passed to EndTran is the one from the
            ' cost-rate update. This subquery has no iscancel filter, so it still finds this
            ' voucher's batches after they were flagged.
            Me.mQuery = "delete from ictraninw where brancode=" & Val(Me.brancode.Text) & " and "
            Me.mQuery &= "sysbatchid in("
            Me.mQuery &= "select distinct x.sysbatchid from ictran x where x.brancode=" & Val(Me.brancode.Text) & " and "
            Me.mQuery &= "x.vochtype='" & Replace(Me.vochtype.Text, "'", "''") & "' and x.vochno='" & Replace(Me.vochno.Text, "'", "''") & "' "
            Me.mQuery &= ") "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, Me.mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
            End If

            'insert costamnt of ictran table to ictraninw table
            Me.mQuery = "insert into ictraninw(brancode,itemcode,expdate,batchid,itembatchno,sysbatchid,costqty,costrate,costamnt) "
            ' Builds one cost row per branch, item, expiry, batch ids and sysbatchid from the
            ' non-cancelled OP, PUR, IMP and ADJ lines of those batches, so this voucher's own
            ' lines no longer count. Quantity and amount are signed by drcrsign: lines of 10 at +1
            ' and 4 at -1 give costqty 6.
            Me.mQuery &= "select a.brancode,a.itemcode,a.expdate,a.batchid,a.itembatchno,a.sysbatchid,"
            Me.mQuery &= "sum(isnull(a.qty,0)*isnull(a.drcrsign,0)),0,sum(isnull(a.itemconsprice,0)*isnull(a.drcrsign,0)) "
            Me.mQuery &= "from ictran a where (a.iscancel is null or a.iscancel<=0) and a.brancode=" & Val(Me.brancode.Text) & " "
            Me.mQuery &= "and a.vochtype in('OP','PUR','IMP','ADJ') and "
            Me.mQuery &= "a.sysbatchid in("
            Me.mQuery &= "select distinct x.sysbatchid from ictran x where x.brancode=" & Val(Me.brancode.Text) & " and "
            Me.mQuery &= "x.vochtype='" & Replace(Me.vochtype.Text, "'", "''") & "' and x.vochno='" & Replace(Me.vochno.Text, "'", "''") & "' "
            Me.mQuery &= ") "
            Me.mQuery &= "group by a.brancode,a.itemcode,a.expdate,a.batchid,a.itembatchno,a.sysbatchid "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, Me.mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
            End If
            ' The rate is amount over quantity, rounded to 4 places, and is set only where both
            ' are non-zero, so a zero quantity never divides. Other rows keep the costrate of 0
            ' inserted above. For example, costamnt 150 over costqty 6 gives 25.0000.
            Me.mQuery = "update ictraninw set costrate=round(isnull(costamnt,0)/isnull(costqty,0),4) where "
            Me.mQuery &= "brancode=" & Val(Me.brancode.Text) & " and "
            Me.mQuery &= "sysbatchid in("
            Me.mQuery &= "select distinct x.sysbatchid from ictran x where x.brancode=" & Val(Me.brancode.Text) & " and "
            Me.mQuery &= "x.vochtype='" & Replace(Me.vochtype.Text, "'", "''") & "' and x.vochno='" & Replace(Me.vochno.Text, "'", "''") & "' "
            Me.mQuery &= ") and "
            Me.mQuery &= "isnull(costqty,0)<>0 and isnull(costamnt,0)<>0 "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, Me.mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
            End If


            ' The GL link removal runs before EndTran, and its outcome is not put into mErrMessage
            ' here.
            Call RemoveGLLink(Me.brancode.Text, Me.vochtype.Text, Me.vochno.Text)
            ' EndTran receives the latest message and returns the text that selects the failure or
            ' success path below.
            mErrMessage = EndTran(mErrMessage)


            ' On failure the counter rises and the form stays on the voucher. Later clicks stop at
            ' the misErrors check unless the counter is reset.
            If Len(Trim(mErrMessage)) > 0 Then
                misErrors += 1
                Me.txtMessage.Text = mErrMessage
                MsgBox("Cancellation Failed ...... " & Trim(mErrMessage))
                Exit Sub
            Else
                ' On success the number is cleared, and the form returns to browse with CurRec 0
                ' before InitReco.
                MsgBox("Document Cancelled Seccessfully!")
                Me.vochno.Text = ""
                AddMode = vbEmpty
                CurRec = vbEmpty
                InitReco()
            End If
        End If
    End Sub

End Class
