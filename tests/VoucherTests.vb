' Saved vouchers: find, previous / next, edit, undo, delete, copy, print and
' switching the branch.
Public Class VoucherTests

    <Fact>
    Sub Find_LoadsThePickedVoucherAndEscKeepsTheCurrent()
        Dim frm = OpenSaved()
        EnterPurchase(frm)
        ' A second voucher of 3 units makes it possible to tell the found voucher apart from the
        ' one on screen.
        EditCell(frm, 0, "qty", "3")
        frm.cmdSav.PerformClick()
        Assert.Equal("2", frm.vochno.Text)
        ' The queued answer picks voucher 1 in the MasterHelp lookup that Find opens.
        Answer(Pick("vochno", "1"))
        frm.cmdFind.PerformClick()
        Assert.Equal("1", frm.vochno.Text)
        Assert.Equal(10.0, Val(frm.tqty.Text))
        ' Escape closes the lookup without a pick, so voucher 1 and its 10 units stay on screen.
        Answer(Press(Keys.Escape))
        frm.cmdFind.PerformClick()
        Assert.Equal("1", frm.vochno.Text)
        Assert.Equal(10.0, Val(frm.tqty.Text))
        Assert.Equal({"MasterHelp", "MasterHelp"}, Seen)
        frm.Close()
    End Sub

    <Fact>
    Sub PreviousNext_StepInTextOrderWithinTheDayLimit()
        OpenScreen().Close()
        For n = 1 To 10
            ' Voucher n is dated n days ago, so 10 is the oldest.
            exec_sql(dsnCompType, dsnCompStr, "insert into glmast(brancode,vochtype,vochno,vochdate,iscancel) values(1,'PUR',@p0,curdate() - interval @p1 day,0)", CStr(n), n)
        Next
        Dim frm = Reopen("PUR", "1")
        Dim steps As New List(Of String)
        For Each button In {frm.cmdNext, frm.cmdNext, frm.cmdPrev, frm.cmdPrev, frm.cmdPrev}
            button.PerformClick()
            steps.Add(frm.vochno.Text)
        Next
        ' The steps follow the text order 1, 10, 2. Next from 1 reaches 10 and then 2, Prev goes
        ' back to 10 and then 1, and one more Prev stays on 1, the first.
        Assert.Equal({"10", "2", "10", "1", "1"}, steps)
        ' With a five-day limit, voucher 10 (ten days old) drops out, so Next from 1 lands on 2.
        sReportLimitDays = 5
        frm.cmdNext.PerformClick()
        Assert.Equal("2", frm.vochno.Text)
        ' From 5, every later number in text order, 6 to 9, is older than five days, so Next stays
        ' on 5.
        frm.vochno.Text = "5"
        frm.cmdNext.PerformClick()
        Assert.Equal("5", frm.vochno.Text)
        frm.Close()
    End Sub

    <Fact>
    Sub EditThenUndo_ReloadsTheSavedVoucher()
        Dim frm = OpenSaved()
        frm.cmdEdt.PerformClick()
        Assert.False(frm.DataGridView1.ReadOnly)
        EditCell(frm, 0, "qty", "20")
        Assert.Equal(20.0, Val(frm.tqty.Text))
        ' Undo reloads the saved voucher and locks the grid again.
        frm.cmdRev.PerformClick()
        Assert.True(frm.DataGridView1.ReadOnly)
        Assert.Equal(10.0, Val(frm.tqty.Text))
        frm.cmdEdt.PerformClick()
        EditCell(frm, 0, "qty", "20")
        frm.cmdSav.PerformClick()
        Assert.Equal("1", frm.vochno.Text)
        ' Saving an edit replaces the voucher's line rather than adding a second one, and the
        ' inward batch takes the new 20 units.
        Assert.Equal("1|20.0000", Scalar("select concat(count(*),'|',sum(qty)) from ictran where vochno='1'"))
        Assert.Equal("20.0000", Scalar("select costqty from ictraninw where itembatchno='B7'"))
        frm.Close()
    End Sub

    <Fact>
    Sub EditAndDelete_RefusedWhenABatchIsConsumed()
        Dim frm = OpenSaved()
        ' Consumption of 3 units is recorded against each inward batch row of the voucher.
        exec_sql(dsnCompType, dsnCompStr, "insert into ictrancns(itemcode,itembatchno,sysbatchid,qty,iscancel) select itemcode,itembatchno,sysbatchid,3,0 from ictraninw")
        frm.cmdEdt.PerformClick()
        frm.cmdDel.PerformClick()
        Dim inUse = "Item - System Batch is in used, cannot edit/delete this Record"
        ' Edit and Delete both refuse with the same message, and neither changes anything.
        Assert.Equal({inUse, inUse}, Seen)
        Assert.True(frm.DataGridView1.ReadOnly)
        Assert.Equal("0", Scalar("select iscancel from glmast where vochno='1'"))
        frm.Close()
    End Sub

    <Fact>
    Sub Delete_CancelsAfterYesAndReloadsAsCancelled()
        Dim frm = OpenSaved()
        ' Answering No to the confirmation leaves the voucher as it was.
        Answer(Click("No"))
        frm.cmdDel.PerformClick()
        Assert.Equal("0", Scalar("select iscancel from glmast where vochno='1'"))
        Answer(Click("Yes"), Click("OK"))
        frm.cmdDel.PerformClick()
        Assert.Equal({"Are You Sure, Cancel this document ?", "Are You Sure, Cancel this document ?", "Document Cancelled Seccessfully!"}, Seen)
        Assert.Equal("", frm.vochno.Text)
        ' Cancelling flags the header and every stock line, and it records the user.
        Assert.Equal("1|admin|1", Scalar("select concat(m.iscancel,'|',m.cancuser,'|',min(t.iscancel)) from glmast m join ictran t on t.vochno=m.vochno where m.vochno='1'"))
        ' The ledger postings and the inward batch row are removed.
        Assert.Equal("0|0", Scalar("select concat((select count(*) from gltran),'|',(select count(*) from ictraninw))"))
        frm.Close()
        frm = Reopen("PUR", "1")
        ' A reopened cancelled voucher shows the cancelled mark and cannot be edited or deleted.
        Assert.True(frm.isCancel.Visible)
        Assert.False(frm.cmdEdt.Enabled)
        Assert.False(frm.cmdDel.Enabled)
        frm.Close()
    End Sub

    <Fact>
    Sub Delete_RefusedByTheDatabaseLeavesTheVoucherWhole()
        Dim frm = OpenSaved()
        ' The trigger makes any update of glmast fail with its own message text.
        exec_sql(dsnCompType, dsnCompStr, "create trigger glmast_readonly before update on glmast for each row signal sqlstate '45000' set message_text='glmast is read-only'")
        Try
            Answer(Click("Yes"))
            frm.cmdDel.PerformClick()
        Finally
            ' Dropping the trigger in Finally keeps later statements working even if the click
            ' throws.
            exec_sql(dsnCompType, dsnCompStr, "drop trigger glmast_readonly")
        End Try
        Assert.Equal({"Are You Sure, Cancel this document ?", "Cancellation Failed ...... glmast is read-only"}, Seen)
        ' No cancel flag is set, and the three postings and the batch row remain.
        Assert.Equal("0|0|3|1", Scalar("select concat((select max(iscancel) from glmast),'|',(select max(iscancel) from ictran),'|',(select count(*) from gltran),'|',(select count(*) from ictraninw))"))
        frm.Close()
    End Sub

    <Fact>
    Sub Copy_MakesANewVoucherWithTheSameLines()
        Dim frm = OpenSaved()
        ' Copy keeps the lines but makes a new, unnumbered voucher dated today.
        frm.cmdCopy.PerformClick()
        Assert.Equal("**NEW**", frm.vochno.Text)
        Assert.Equal(Today, frm.vochdate.Value.Date)
        Assert.Equal("Paracetamol 500mg", Cell(frm, 0, "itemdesc"))
        frm.cmdSav.PerformClick()
        Assert.Equal("2", frm.vochno.Text)
        ' The copy saves as 2 with the same single line of 10 units and the same party.
        Assert.Equal("1|10.0000|2001", Scalar("select concat(count(*),'|',sum(t.qty),'|',min(m.corrcode)) from ictran t join glmast m on m.vochno=t.vochno where t.vochno='2'"))
        frm.Close()
    End Sub

    <Fact>
    Sub Print_ShowsTheVoucherTitledByItsType()
        For Each vochType In {"PUR", "PRT"}
            Dim frm = OpenScreen(vochType)
            EnterPurchase(frm)
            frm.cmdSav.PerformClick()
            frm.cmdPrint.PerformClick()
            Assert.Equal({"ShowHTMLRpt"}, Seen)
            ' Mono's WebBrowser keeps no text, so the HTML is taken from the function Print uses.
            Dim html = CStr(GetType(POUpdtPUR).GetMethod("ConvertToHtmlFile_with_Images", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, Nothing))
            Assert.Contains(If(vochType = "PUR", "Purchase Invoice", "Purchase Returns"), html)
            Assert.Contains("1 - " & vochType & " - 1", html)
            Assert.Contains("Acme Supplies", html)
            Assert.Contains("Paracetamol 500mg", html)
            Assert.Contains("Add: Cartage", html)
            Assert.Contains("151.25", html)
            frm.Close()
        Next
    End Sub

    <Fact>
    Sub SwitchBranch_ShowsTheBranchAndResetsTheForm()
        Dim frm = OpenSaved()
        ' Picking branch 2 in the lookup switches the screen to that branch.
        Answer(Pick("brancode", "2"))
        frm.cmdSwBranch.PerformClick()
        Assert.Equal("2 - City Branch", frm.cmdSwBranch.Text)
        Assert.Equal("2", frm.brancode.Text)
        ' The switch clears the party and the lines.
        Assert.Equal("", frm.prtyname.Text)
        Assert.Equal(0, frm.DataGridView1.Rows.Count)
        EnterPurchase(frm)
        ' The same entry now shows the branch 2 party name, Acme City.
        Assert.Equal("Acme City", frm.prtyname.Text)
        frm.cmdSav.PerformClick()
        ' Numbering runs per branch: branch 2 starts at 1 even though branch 1 already has voucher
        ' 1.
        Assert.Equal("1", Scalar("select count(*) from glmast where brancode=2 and vochno='1'"))
        frm.Close()
    End Sub

End Class
