Imports MySql.Data.MySqlClient
Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the purchase document on the form and writes it inside one database transaction: a
    ''' voucher header in glmast, one ictran stock line per valid grid row, and refreshed batch cost
    ''' rows in ictraninw, before posting ledger links with GenrGLLink. Control runs in a fixed
    ''' order: refresh party details, check inputs and period, assign a voucher number, then open
    ''' the transaction. Next it creates or updates the header, flags the old lines cancelled,
    ''' inserts new lines, deletes the flagged lines and recomputes batch costs. Any failed header
    ''' or line statement ends the transaction early with its error message. Otherwise EndTran's
    ''' result decides whether the form is reset for the next entry.
    ''' </summary>
    Private Sub cmdsav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSav.Click
        Dim dtTemp As DataTable, mnewRec As Boolean
        ' Re-reads the party account for this branch and code so the header saves the account's
        ' current name, address and phone; if no account row is found, whatever is typed in those
        ' boxes is kept.
        mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(brancode.Text) & " and acctcode='" & SqlText(corrcode.Text) & "' "
        dtTemp = getdata(dsnCompType, dsnCompStr, mQuery)
        If dtTemp.Rows.Count >= 1 Then
            prtyname.Text = IIf(IsDBNull(dtTemp.Rows(0)("acctdesc")) = True, "", dtTemp.Rows(0)("acctdesc"))
            address.Text = IIf(IsDBNull(dtTemp.Rows(0)("address")) = True, "", dtTemp.Rows(0)("address"))
            telno.Text = IIf(IsDBNull(dtTemp.Rows(0)("telno")) = True, "", dtTemp.Rows(0)("telno"))
        End If
        ' Totals are refreshed first so the quantity check below sees tqty computed from the
        ' current grid.
        RefrTotal()
        ' vbEmpty is zero, so the error count starts clean; each check runs only while the count
        ' is still zero, so at most one warning is shown per click.
        misErrors = vbEmpty
        If misErrors <= 0 And IsDBNull(vochdate.Value) Then
            MsgBox("Date not properly entered!", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors <= 0 And Val(tqty.Text) <= 0 Then
            MsgBox("Document with Zero or Negative Quantity not acceptable, Document cannot be Saved!", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors <= 0 And DataGridView1.Rows.Count <= 0 Then
            MsgBox("No Child Transactions exist, save will not process further", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors <= 0 And Len(Trim(corrcode.Text)) <= 0 Then
            MsgBox("Invalid Party Code, Document cannot be Saved!", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        ' A cartage code is required only when a non-zero cartage amount is entered; a blank code
        ' with zero amount passes.
        If misErrors <= 0 And Len(Trim(cartcode.Text)) <= 0 And Val(cartamnt.Text) <> 0 Then
            MsgBox("Invalid Cartage Code, Document cannot be Saved!", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors > 0 Then
            vochdate.Focus()
            Exit Sub
        End If
        txtMessage.Text = ""
        misErrors = vbEmpty
        mErrMessage = ""
        ' mnewRec is reused here for the period check; a False from ChckPerd rejects the document
        ' before any voucher number is taken or transaction opened.
        mnewRec = ChckPerd(vochdate.Value)
        If mnewRec = False Then
            MsgBox("Invalid Date", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors > 0 Then
            Exit Sub
        End If
        txtMessage.Text = ""
        misErrors = vbEmpty
        mErrMessage = ""
        ' A number is drawn only for a new document (blank or the **NEW** placeholder); an
        ' existing voucher keeps its number so its old lines can be found and replaced.
        If Len(Trim(vochno.Text)) <= 0 Or vochno.Text = "**NEW**" Then
            vochno.Text = ChckGLVno(vochdate.Value, vochtype.Text, brancode.Text)
        End If
        '-----------------------
        BeginTran(dsnCompStr)
        ' Runs inside the transaction opened just above; the same branch, type and number key is
        ' used by every statement that follows.
        mQuery = "brancode=" & Val(brancode.Text) & " and  vochtype='" & SqlText(Trim(vochtype.Text)) & "' "
        mQuery = mQuery & "and vochno='" & SqlText(Trim(vochno.Text)) & "' "
        mnewRec = check_tranexist(dsnCompType, dsnCompStr, "glmast" & sYearTag, mQuery)
        ' An existing header is left as is here; only a missing one gets a bare row with its key
        ' and entry audit fields, so the single UPDATE below can fill the details in both cases.
        If mnewRec = True Then
        Else
            mQuery = "Insert Into glmast" & sYearTag & "(brancode,vochtype,vochno,"
            mQuery = mQuery & "iscancel,cancuser,cancdttm,entruser,entrdttm) "
            mQuery = mQuery & "Values(" & Val(brancode.Text) & ",'" & SqlText(vochtype.Text) & "',"
            mQuery = mQuery & "'" & SqlText(Trim(vochno.Text)) & "',"
            mQuery = mQuery & "0,'','','" & sUserId & "','" & Format(Now, "yyyyMMdd HH:mm") & "'"
            mQuery = mQuery & ")"
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            ' The header insert is the first write; on failure the message is shown with the SQL
            ' text and the transaction is ended with that error.
            If Len(Trim(mErrMessage)) <= 0 Then
                CurRec = vbNull
            Else
                MsgBox(mQuery & " - " & mErrMessage)
                EndTran(mErrMessage)
                Exit Sub
            End If
        End If
        If Len(Trim(mErrMessage)) <= 0 Then
            '-----------------------
            mQuery = "Update glmast" & sYearTag & " Set "
            mQuery = mQuery & "vochdate='" & Format(vochdate.Value, "yyyy/MM/dd") & "',"
            mQuery = mQuery & "squoteno='',"
            mQuery = mQuery & "corrcode='" & SqlText(corrcode.Text) & "',"
            ' Free-text fields have apostrophes removed rather than doubled, so a name like Sam's
            ' Store is stored as Sams Store, while code fields go through SqlText and keep their
            ' quotes.
            mQuery = mQuery & "corrdesc='" & Trim(Replace(prtyname.Text, "'", "")) & "',"
            mQuery = mQuery & "prtyname='" & Trim(Replace(prtyname.Text, "'", "")) & "',"
            mQuery = mQuery & "address='" & Trim(Replace(address.Text, "'", "")) & "',"
            mQuery = mQuery & "telno='" & Trim(Replace(telno.Text, "'", "")) & "',"
            mQuery = mQuery & "cartcode='" & SqlText(cartcode.Text) & "',"
            mQuery = mQuery & "cartamnt=" & Val(cartamnt.Text) & ","
            mQuery = mQuery & "invdisca=" & Val(invdisca.Text) & ","
            mQuery = mQuery & "invdiscp=" & Val(invdiscp.Text) & ","
            mQuery = mQuery & "remarks='" & Trim(Replace(remarks.Text, "'", "")) & "',"
            ' refno is the only value not spliced into the SQL text; it is handed to exec_sql as
            ' an extra argument for the @p0 placeholder.
            mQuery = mQuery & "refno=@p0,"
            mQuery = mQuery & "vochseqno=21,"
            ' The header's sales amount comes from the form's net total box, not from summing the
            ' grid rows.
            mQuery = mQuery & "salesamnt=" & Val(nnetamnt.Text) & ","
            mQuery = mQuery & "iscancel=0,cancuser='',cancdttm='',"
            mQuery = mQuery & "updtuser='" & sUserId & "',"
            mQuery = mQuery & "updtdttm='" & Format(Now, "yyyy/MM/dd HH:mm") & "' "
            mQuery = mQuery & "where brancode=" & Val(brancode.Text) & " and vochtype='" & SqlText(vochtype.Text) & "' "
            mQuery = mQuery & "and vochno='" & SqlText(vochno.Text) & "' "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery, Trim(refno.Text))
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                EndTran(mErrMessage)
                Exit Sub
            End If
        End If
        If Len(Trim(mErrMessage)) <= 0 Then
            ' The voucher's previous lines are flagged cancelled instead of deleted, so they stay
            ' present until every new line has been inserted; the delete further down removes only
            ' flagged rows.
            mQuery = "update ictran" & sYearTag & " set iscancel=1 where brancode=" & Val(brancode.Text) & " and vochtype='" & SqlText(vochtype.Text) & "' "
            mQuery = mQuery & "and vochno='" & SqlText(vochno.Text) & "' "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                EndTran(mErrMessage)
                Exit Sub
            End If
        End If
        ' Clears the batch cost rows for every sysbatchid this voucher touches; the subquery does
        ' not filter on iscancel, so batches of the just-flagged old lines are included.
        mQuery = "delete from ictraninw where brancode=" & Val(brancode.Text) & " and "
        mQuery = mQuery & "sysbatchid in("
        mQuery = mQuery & "select distinct x.sysbatchid from ictran x where x.brancode=" & Val(brancode.Text) & " and "
        mQuery = mQuery & "x.vochtype='" & SqlText(vochtype.Text) & "' and x.vochno='" & SqlText(vochno.Text) & "' "
        mQuery = mQuery & ") "
        mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
        ' Errors in this and the next cost step are only shown; the following exec_sql overwrites
        ' mErrMessage, so they do not stop the save.
        If Len(Trim(mErrMessage)) > 0 Then
            MsgBox(mErrMessage)
        End If
        ' Rebuilds one cost row per batch from non-cancelled OP, PUR, IMP and ADJ lines: costqty
        ' is the signed quantity sum and costamnt the signed itemconsprice sum. Example: a PUR
        ' line of qty 10, price 500, sign 1, plus an ADJ line of qty 2, price 100, sign -1, gives
        ' costqty 8 and costamnt 400. The old lines are excluded here because they now carry
        ' iscancel=1.
        mQuery = "insert into ictraninw(brancode,itemcode,itembatchno,mrprate,expdate,batchid,sysbatchid,costqty,costrate,costamnt) "
        mQuery = mQuery & "select a.brancode,a.itemcode,a.itembatchno,a.mrprate,a.expdate,a.batchid,a.sysbatchid,"
        mQuery = mQuery & "sum(isnull(a.qty,0)*isnull(a.drcrsign,0)),0,sum(isnull(a.itemconsprice,0)*isnull(a.drcrsign,0)) "
        mQuery = mQuery & "from ictran a where (a.iscancel is null or a.iscancel<=0) and a.brancode=" & Val(brancode.Text) & " "
        mQuery = mQuery & "and a.vochtype in('OP','PUR','IMP','ADJ') and "
        mQuery = mQuery & "a.sysbatchid in("
        mQuery = mQuery & "select distinct x.sysbatchid from ictran x where x.brancode=" & Val(brancode.Text) & " and "
        mQuery = mQuery & "x.vochtype='" & SqlText(vochtype.Text) & "' and x.vochno='" & SqlText(vochno.Text) & "' "
        mQuery = mQuery & ") "
        mQuery = mQuery & "group by a.brancode,a.itemcode,a.itembatchno,a.mrprate,a.expdate,a.batchid,a.sysbatchid "
        mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
        If Len(Trim(mErrMessage)) > 0 Then
            MsgBox(mErrMessage)
        End If
        ' Fills costrate as costamnt divided by costqty, rounded to 4 places; the example above
        ' gives 400 / 8 = 50.0000. Rows where either sum is zero are skipped, so no division by
        ' zero is attempted. This pass is also limited to the item number in the itemcode box.
        mQuery = "update ictraninw set costrate=round(isnull(costamnt,0)/isnull(costqty,0),4) where "
        mQuery = mQuery & "brancode=" & Val(brancode.Text) & " and "
        mQuery = mQuery & "itemcode=" & Val(itemcode.Text) & " and "
        mQuery = mQuery & "sysbatchid in("
        mQuery = mQuery & "select distinct x.sysbatchid from ictran x where x.brancode=" & Val(brancode.Text) & " and "
        mQuery = mQuery & "x.vochtype='" & SqlText(vochtype.Text) & "' and x.vochno='" & SqlText(vochno.Text) & "' "
        mQuery = mQuery & ") and "
        mQuery = mQuery & "isnull(costqty,0)<>0 and isnull(costamnt,0)<>0 "
        mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
        ' Unlike the two steps before, an error left here keeps mErrMessage set, so the line loop
        ' and the cancelled-line delete are skipped and the error is reported at the final check.
        If Len(Trim(mErrMessage)) > 0 Then
            MsgBox(mErrMessage)
        End If
        '-----------------------
        Dim xitembatchID As String, mTranQuery As String, mSysBatchId As String
        mTranQuery = "" : xitembatchID = ""
        '-----------------------
        If Len(Trim(mErrMessage)) <= 0 Then
            ' tranno counts only rows actually saved, so the line numbers run 1, 2, 3 without gaps
            ' even when grid rows are skipped.
            mtranno = 0
            For i = 0 To DataGridView1.Rows.Count - 1
                If IsDBNull(DataGridView1.Rows(i).Cells("itemcode").Value) = True Then Continue For
                If IsDBNull(DataGridView1.Rows(i).Cells("qty").Value) = True Then Continue For
                ' Rows with no item, no quantity or a zero or negative quantity are skipped
                ' without a warning; the earlier tqty check only guarantees that the total is
                ' positive.
                If Val(DataGridView1.Rows(i).Cells("qty").Value) <= 0 Then Continue For
                mtranno = mtranno + 1
                ''''''''''''''''''''''''''''''''''
                xitembatchID = Trim(DataGridView1.Rows(i).Cells("itemcode").Value) & "_" & Trim(DataGridView1.Rows(i).Cells("expdate").Value & "")
                ' A sysbatchid already on the row is reused so the line stays tied to its existing
                ' batch; a blank or missing one gets the item code plus a 14-digit timestamp down
                ' to the second.
                mSysBatchId = ""
                If IsDBNull(DataGridView1.Rows(i).Cells("sysbatchid").Value) = True Then
                    mSysBatchId = Trim(DataGridView1.Rows(i).Cells("itemcode").Value) & "_" & Format(Now, "yyyyMMddHHmmss")
                Else
                    If Len(Trim(DataGridView1.Rows(i).Cells("sysbatchid").Value)) <= 0 Then
                        mSysBatchId = Trim(DataGridView1.Rows(i).Cells("itemcode").Value) & "_" & Format(Now, "yyyyMMddHHmmss")
                    Else
                        mSysBatchId = Trim(DataGridView1.Rows(i).Cells("sysbatchid").Value)
                    End If
                End If
                ''''''''''''''''''''''''''''''''''''
                mErrMessage = ""
                mTranQuery = ""
                ' The values below are appended in exactly the order of this column list (37
                ' columns); a new column needs its value inserted at the matching position.
                mTranQuery = mTranQuery & "Insert Into ictran" & sYearTag & "(brancode,vochtype,vochno,tranno,"
                mTranQuery = mTranQuery & "vochdate,locacode,itemcode,itemdesc,pkngunit,itemexpiry,"
                mTranQuery = mTranQuery & "itembatchno,mrprate,expdate,batchid,sysbatchid,"
                mTranQuery = mTranQuery & "qty,rate,amount,discpct,discamnt,staxpct,staxamnt,netamnt,othramnt,itemconsprice,"
                mTranQuery = mTranQuery & "calccost,costqty,costrate,costamnt,"
                mTranQuery = mTranQuery & "stcktran,drcrtype,drcrsign,drqty,dramount,crqty,cramount,"
                mTranQuery = mTranQuery & "iscancel) "
                mTranQuery = mTranQuery & "Values(" & Val(brancode.Text) & ",'" & SqlText(vochtype.Text) & "','" & SqlText(vochno.Text) & "',"
                mTranQuery = mTranQuery & mtranno & ","
                mTranQuery = mTranQuery & "'" & Format(vochdate.Value, "yyyy/MM/dd") & "',"
                ' A missing location is saved as location 1; other missing numeric cells become 0
                ' and missing text cells become empty strings.
                If IsDBNull(DataGridView1.Rows(i).Cells("locacode").Value) = True Then
                    mTranQuery = mTranQuery & "1,"
                Else
                    mTranQuery = mTranQuery & "" & Val(DataGridView1.Rows(i).Cells("locacode").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(i).Cells("itemcode").Value) = True Then
                    mTranQuery = mTranQuery & "0,"
                Else
                    mTranQuery = mTranQuery & "" & Val(DataGridView1.Rows(i).Cells("itemcode").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(i).Cells("itemdesc").Value) = True Then
                    mTranQuery = mTranQuery & "'',"
                Else
                    mTranQuery = mTranQuery & "'" & SqlText(Trim(DataGridView1.Rows(i).Cells("itemdesc").Value)) & "',"
                End If
                If IsDBNull(DataGridView1.Rows(i).Cells("pkngunit").Value) = True Then
                    mTranQuery = mTranQuery & "'',"
                Else
                    mTranQuery = mTranQuery & "'" & SqlText(Trim(DataGridView1.Rows(i).Cells("pkngunit").Value)) & "',"
                End If
                If IsDBNull(DataGridView1.Rows(i).Cells("itemexpiry").Value) = True Then
                    mTranQuery = mTranQuery & "'',"
                Else
                    mTranQuery = mTranQuery & "'" & SqlText(Trim(DataGridView1.Rows(i).Cells("itemexpiry").Value)) & "',"
                End If
                If IsDBNull(DataGridView1.Rows(i).Cells("itembatchno").Value) = True Then
                    mTranQuery = mTranQuery & "'',"
                Else
                    mTranQuery = mTranQuery & "'" & SqlText(Trim(DataGridView1.Rows(i).Cells("itembatchno").Value)) & "',"
                End If
                If IsDBNull(DataGridView1.Rows(i).Cells("mrprate").Value) = True Then
                    mTranQuery = mTranQuery & "0,"
                Else
                    ' The MRP rate and quantity are stored as absolute values; direction is
                    ' carried only by drcrtype and drcrsign.
                    mTranQuery = mTranQuery & "" & Math.Abs(Val(DataGridView1.Rows(i).Cells("mrprate").Value)) & ","
                End If
                If IsDBNull(DataGridView1.Rows(i).Cells("expdate").Value) = True Then
                    mTranQuery = mTranQuery & "'',"
                Else
                    mTranQuery = mTranQuery & "'" & SqlText(Trim(DataGridView1.Rows(i).Cells("expdate").Value)) & "',"
                End If
                mTranQuery = mTranQuery & "'" & SqlText(Trim(xitembatchID)) & "',"
                mTranQuery = mTranQuery & "'" & SqlText(Trim(mSysBatchId)) & "',"
                If IsDBNull(DataGridView1.Rows(i).Cells("qty").Value) = True Then
                    mTranQuery = mTranQuery & "0,"
                Else
                    mTranQuery = mTranQuery & "" & Math.Abs(Val(DataGridView1.Rows(i).Cells("qty").Value)) & ","
                End If
                If IsDBNull(DataGridView1.Rows(i).Cells("rate").Value) = True Then
                    mTranQuery = mTranQuery & "0,"
                Else
                    mTranQuery = mTranQuery & "" & Val(DataGridView1.Rows(i).Cells("rate").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(i).Cells("amount").Value) = True Then
                    mTranQuery = mTranQuery & "0,"
                Else
                    mTranQuery = mTranQuery & "" & Val(DataGridView1.Rows(i).Cells("amount").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(i).Cells("discpct").Value) = True Then
                    mTranQuery = mTranQuery & "0,"
                Else
                    mTranQuery = mTranQuery & "" & Val(DataGridView1.Rows(i).Cells("discpct").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(i).Cells("discamnt").Value) = True Then
                    mTranQuery = mTranQuery & "0,"
                Else
                    mTranQuery = mTranQuery & "" & Val(DataGridView1.Rows(i).Cells("discamnt").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(i).Cells("staxpct").Value) = True Then
                    mTranQuery = mTranQuery & "0,"
                Else
                    mTranQuery = mTranQuery & "" & Val(DataGridView1.Rows(i).Cells("staxpct").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(i).Cells("staxamnt").Value) = True Then
                    mTranQuery = mTranQuery & "0,"
                Else
                    mTranQuery = mTranQuery & "" & Val(DataGridView1.Rows(i).Cells("staxamnt").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(i).Cells("netamnt").Value) = True Then
                    mTranQuery = mTranQuery & "0,"
                Else
                    mTranQuery = mTranQuery & "" & Val(DataGridView1.Rows(i).Cells("netamnt").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(i).Cells("othramnt").Value) = True Then
                    mTranQuery = mTranQuery & "0,"
                Else
                    mTranQuery = mTranQuery & "" & Val(DataGridView1.Rows(i).Cells("othramnt").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(i).Cells("itemconsprice").Value) = True Then
                    mTranQuery = mTranQuery & "0,"
                Else
                    mTranQuery = mTranQuery & "" & Val(DataGridView1.Rows(i).Cells("itemconsprice").Value) & ","
                End If
                ' calccost is set to 1, then costqty is the absolute quantity and costrate is the
                ' net amount per unit rounded to 4 places; a net of 1050 over qty 10 gives
                ' 105.0000. Quantity is already known to be positive because of the skip above.
                mTranQuery = mTranQuery & "1,"
                mTranQuery = mTranQuery & "" & Math.Abs(Val(DataGridView1.Rows(i).Cells("qty").Value)) & ","
                mTranQuery = mTranQuery & "" & Math.Round(calcDiv(Val(DataGridView1.Rows(i).Cells("netamnt").Value), Math.Abs(Val(DataGridView1.Rows(i).Cells("qty").Value))), 4) & ","
                mTranQuery = mTranQuery & "" & Val(DataGridView1.Rows(i).Cells("netamnt").Value) & ","
                ' stcktran is 1; the next values choose the side of the movement.
                mTranQuery = mTranQuery & "1,"
                ' Only a PUR voucher posts a debit with sign 1, filling drqty and dramount; any
                ' other type posts a credit with sign -1, filling crqty and cramount. The batch
                ' cost sums multiply by this sign, so it decides whether a line adds to or
                ' subtracts from batch stock.
                If vochtype.Text = "PUR" Then
                    mTranQuery = mTranQuery & "'D',1,"
                    mTranQuery = mTranQuery & "" & Math.Abs(Val(DataGridView1.Rows(i).Cells("qty").Value)) & ","
                    mTranQuery = mTranQuery & "" & Val(DataGridView1.Rows(i).Cells("netamnt").Value) & ","
                    mTranQuery = mTranQuery & "0,"
                    mTranQuery = mTranQuery & "0,"
                Else
                    mTranQuery = mTranQuery & "'C',-1,"
                    mTranQuery = mTranQuery & "0,"
                    mTranQuery = mTranQuery & "0,"
                    mTranQuery = mTranQuery & "" & Math.Abs(Val(DataGridView1.Rows(i).Cells("qty").Value)) & ","
                    mTranQuery = mTranQuery & "" & Val(DataGridView1.Rows(i).Cells("netamnt").Value) & ","
                End If
                mTranQuery = mTranQuery & "0);"
                ' Each line is its own statement; the first failure shows the message, ends the
                ' transaction with it and leaves without inserting the remaining rows.
                mErrMessage = exec_sql(dsnCompType, dsnCompStr, mTranQuery)
                If Len(Trim(mErrMessage)) > 0 Then
                    MsgBox(mErrMessage)
                    EndTran(mErrMessage)
                    Exit Sub
                End If
            Next
        End If
        '-----------------------
        If Len(Trim(mErrMessage)) <= 0 Then
            ' Only now, with all new lines inserted, are the previously flagged lines removed; new
            ' lines carry iscancel 0 and are not touched.
            mQuery = "Delete From ictran" & sYearTag & " Where iscancel=1 and brancode=" & Val(brancode.Text) & " and vochtype='" & SqlText(vochtype.Text) & "' "
            mQuery = mQuery & "and vochno='" & SqlText(vochno.Text) & "' "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                EndTran(mErrMessage)
                Exit Sub
            End If
        End If
        ' mErrMessage can be set here only by a failed cost-rate step that made the loop and the
        ' delete above be skipped; that error then ends the transaction.
        If Len(Trim(mErrMessage)) > 0 Then
            MsgBox(mErrMessage)
            EndTran(mErrMessage)
        Else
            ' Batch costs are rebuilt a second time, now from the new lines; the sysbatchid
            ' subquery sees the new lines' batches, including freshly generated ones. This rate
            ' pass has no item filter, so it covers every batch on the voucher.
            mQuery = "delete from ictraninw where brancode=" & Val(brancode.Text) & " and "
            mQuery = mQuery & "sysbatchid in("
            mQuery = mQuery & "select distinct x.sysbatchid from ictran x where x.brancode=" & Val(brancode.Text) & " and "
            mQuery = mQuery & "x.vochtype='" & SqlText(vochtype.Text) & "' and x.vochno='" & SqlText(vochno.Text) & "' "
            mQuery = mQuery & ") "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
            End If
            mQuery = "insert into ictraninw(brancode,itemcode,itembatchno,mrprate,expdate,batchid,sysbatchid,costqty,costrate,costamnt) "
            mQuery = mQuery & "select a.brancode,a.itemcode,a.itembatchno,a.mrprate,a.expdate,a.batchid,a.sysbatchid,"
            mQuery = mQuery & "sum(isnull(a.qty,0)*isnull(a.drcrsign,0)),0,sum(isnull(a.itemconsprice,0)*isnull(a.drcrsign,0)) "
            mQuery = mQuery & "from ictran a where (a.iscancel is null or a.iscancel<=0) and a.brancode=" & Val(brancode.Text) & " "
            mQuery = mQuery & "and a.vochtype in('OP','PUR','IMP','ADJ') and "
            mQuery = mQuery & "a.sysbatchid in("
            mQuery = mQuery & "select distinct x.sysbatchid from ictran x where x.brancode=" & Val(brancode.Text) & " and "
            mQuery = mQuery & "x.vochtype='" & SqlText(vochtype.Text) & "' and x.vochno='" & SqlText(vochno.Text) & "' "
            mQuery = mQuery & ") "
            mQuery = mQuery & "group by a.brancode,a.itemcode,a.itembatchno,a.mrprate,a.expdate,a.batchid,a.sysbatchid "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
            End If
            mQuery = "update ictraninw set costrate=round(isnull(costamnt,0)/isnull(costqty,0),4) where "
            mQuery = mQuery & "brancode=" & Val(brancode.Text) & " and "
            mQuery = mQuery & "sysbatchid in("
            mQuery = mQuery & "select distinct x.sysbatchid from ictran x where x.brancode=" & Val(brancode.Text) & " and "
            mQuery = mQuery & "x.vochtype='" & SqlText(vochtype.Text) & "' and x.vochno='" & SqlText(vochno.Text) & "' "
            mQuery = mQuery & ") and "
            mQuery = mQuery & "isnull(costqty,0)<>0 and isnull(costamnt,0)<>0 "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
            End If
            ' Ledger links are generated inside the same transaction, after stock and cost rows
            ' are final and before EndTran is called.
            GenrGLLink(brancode.Text, vochtype.Text, vochno.Text)
            ' EndTran's return value is the outcome of the whole save; a non-empty result is shown
            ' and the form keeps its data so the user can retry.
            mErrMessage = EndTran(mErrMessage)
            '-----------------------
            If Len(Trim(mErrMessage)) > 0 Then
                misErrors = misErrors + 1
                txtMessage.Text = mErrMessage
                MsgBox("Saving Failed ...... " & Trim(mErrMessage))
                Exit Sub
            Else
                ' The document date is kept as the current date for the next entry, and the form
                ' leaves add mode and reloads.
                mCurrDate = vochdate.Value
                AddMode = vbEmpty : CurRec = vbNull
                RefrForm() : ActiForm()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value stays inside one quoted SQL literal; A'B becomes
    ''' A''B. An empty string stays empty.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

End Class
