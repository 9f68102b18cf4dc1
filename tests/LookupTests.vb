' The lookups while entering, the date picker, the stock panel and the numeric cells.
Public Class LookupTests

    <Fact>
    Sub VendorAndCartage_ByButtonAndF2FillTheirNames()
        Dim frm = OpenScreen()
        frm.cmdNew.PerformClick()
        ' Both answers wait in the queue: the first lookup dialog to open takes vendor 2001, and
        ' the second, opened by F2 on cartcode, takes account 3001.
        Answer(Pick("acctcode", "2001"), Pick("acctcode", "3001"))
        frm.h_corrcode.PerformClick()
        Raise(frm.corrcode, "OnLostFocus", EventArgs.Empty)
        Raise(frm.cartcode, "OnKeyDown", New KeyEventArgs(Keys.F2))
        ' cartcode_LostFocus reads acctdesc from glaccts for this branch and code, and that is how
        ' cartdesc gets filled.
        Raise(frm.cartcode, "OnLostFocus", EventArgs.Empty)
        Assert.Equal("2001|Acme Supplies|12 Mill Road|555-0101", String.Join("|", frm.corrcode.Text, frm.prtyname.Text, frm.address.Text, frm.telno.Text))
        Assert.Equal("3001|Cartage Paid", frm.cartcode.Text & "|" & frm.cartdesc.Text)
        ' Leaving a field with a code that matches no account is refused, and the vendor's address
        ' and phone go.
        frm.cartcode.Text = "3999"
        ' Moving the focus away fires the real LostFocus; 3999 matches no account, so the message
        ' box opens, and with no answer queued the ticker closes it and records its text.
        frm.cartcode.Focus()
        frm.remarks.Focus()
        ' An empty code skips the account lookup, so cartcode raises no further message.
        frm.cartcode.Text = ""
        frm.corrcode.Text = "2999"
        frm.corrcode.Focus()
        frm.remarks.Focus()
        Assert.Equal("||", String.Join("|", frm.prtyname.Text, frm.address.Text, frm.telno.Text))
        Dim invalid = "Invalid Code, Please re-enter correct one!"
        ' Seen holds the two lookup lists by type name and both rejections by their message text.
        Assert.Equal({"MasterHelp", "MasterHelp", invalid, invalid}, Seen)
        frm.Close()
    End Sub

    <Fact>
    Sub StoreItemAndBatch_ByButtonQuestionMarkAndF2FillTheLine()
        Dim frm = OpenScreen()
        ' An inward row of item 1 in batch B7 at cost rate 12.5 gives the batch lookup something
        ' to offer.
        exec_sql(dsnCompType, dsnCompStr, "insert into ictraninw(brancode,itemcode,itembatchno,mrprate,expdate,batchid,sysbatchid,costqty,costrate,iscancel) values(1,1,'B7',30,'20271130','1_20271130','1_X',10,12.5,0)")
        frm.cmdNew.PerformClick()
        frm.BAdd1.PerformClick()
        Dim stores As String = ""
        ' The four answers go in order: the store list, the item list opened by "?", the one
        ' opened by F2, and the batch list. The first also records the list's first column.
        Answer(Sub(f)
                   stores = String.Join(",", CType(f, MasterHelp).DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Value))
                   Pick("locacode", "1")(f)
               End Sub, Pick("itemcode", "2"), Pick("itemcode", "1"), Pick("itembatchno", "B7"))
        ClickCell(frm, 0, "h_locacode")
        ' The list holds the branch's open stores only.
        Assert.Equal("1,2", stores)
        Assert.Equal("Main Store", Cell(frm, 0, "locadesc"))
        EditCell(frm, 0, "itemcode", "?")
        Assert.Equal("Bandage Roll|PCS|10", String.Join("|", Cell(frm, 0, "itemdesc"), Cell(frm, 0, "pkngunit"), Cell(frm, 0, "staxpct")))
        ' F2 on the grid opens the item list again, and picking item 1 replaces item 2's
        ' description, unit and tax.
        Raise(frm.DataGridView1, "OnKeyDown", New KeyEventArgs(Keys.F2))
        Assert.Equal("Paracetamol 500mg|BOX|5", String.Join("|", Cell(frm, 0, "itemdesc"), Cell(frm, 0, "pkngunit"), Cell(frm, 0, "staxpct")))
        EditCell(frm, 0, "qty", "2")
        ClickCell(frm, 0, "h_itembatchno")
        Assert.Equal("B7|30|20271130|1_20271130|1_X|12.5", String.Join("|", Cell(frm, 0, "itembatchno"), Cell(frm, 0, "mrprate"), Cell(frm, 0, "expdate"), Cell(frm, 0, "batchid"), Cell(frm, 0, "sysbatchid"), Cell(frm, 0, "rate")))
        ' The line is priced at the batch's rate: 2 x 12.50 and 5% tax.
        Assert.Equal(25.0, Cell(frm, 0, "amount"))
        Assert.Equal(26.25, Val(frm.nnetamnt.Text))
        ' Four lookups opened and no error message appeared.
        Assert.Equal(4, Seen.Count)
        frm.Close()
    End Sub

    <Fact>
    Sub ExpiryDate_PickedInTheCalendarOrLeftOnCancel()
        Dim frm = OpenScreen()
        frm.cmdNew.PerformClick()
        frm.BAdd1.PerformClick()
        Answer(Sub(f)
                   Dim picker = CType(f, ADPickDate)
                   ' The picked date comes back into the cell as yyyyMMdd text.
                   picker.MonthCalendar1.SetDate(#11/30/2027#)
                   picker.cmdOK.PerformClick()
               End Sub, Click("Cancel"))
        ClickCell(frm, 0, "h_expdate")
        Assert.Equal("20271130", Cell(frm, 0, "expdate"))
        ' The second dialog is cancelled, and the cell keeps the earlier date.
        ClickCell(frm, 0, "h_expdate")
        Assert.Equal("20271130", Cell(frm, 0, "expdate"))
        Assert.Equal({"ADPickDate", "ADPickDate"}, Seen)
        frm.Close()
    End Sub

    <Fact>
    Sub StockPanel_ShowsBatchStockAndDoubleClickFillsTheLine()
        Dim frm = OpenScreen()
        EnterPurchase(frm)
        frm.cmdSav.PerformClick()
        ' This consumes 3 from each inward row, so ShowStock's inward-minus-consumed sum gives the
        ' batch 10 - 3 = 7.
        exec_sql(dsnCompType, dsnCompStr, "insert into ictrancns(itemcode,itembatchno,mrprate,expdate,batchid,sysbatchid,qty,iscancel) select itemcode,itembatchno,mrprate,expdate,batchid,sysbatchid,3,0 from ictraninw")
        frm.cmdNew.PerformClick()
        frm.BAdd1.PerformClick()
        EditCell(frm, 0, "itemcode", "1")
        Assert.Equal(1, frm.GridStock.Rows.Count)
        Assert.Equal(7.0, Val(frm.GridStock.Rows(0).Cells("Stock").Value))
        Assert.Equal("7", frm.stockqty.Text)
        ' Double-clicking the stock row copies its batch fields into the current line.
        Raise(frm.GridStock, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 0))
        Assert.Equal("B7|20271130|1_20271130", String.Join("|", Cell(frm, 0, "itembatchno"), Cell(frm, 0, "expdate"), Cell(frm, 0, "batchid")))
        Assert.StartsWith("1_", CStr(Cell(frm, 0, "sysbatchid")))
        ' A second inward row of the batch, at another MRP: each row counts once.
        exec_sql(dsnCompType, dsnCompStr, "insert into ictraninw(brancode,itemcode,itembatchno,mrprate,expdate,batchid,sysbatchid,costqty,costrate,costamnt,iscancel) select brancode,itemcode,itembatchno,35,expdate,batchid,sysbatchid,5,16,80,0 from ictraninw")
        ' Entering the item again reloads the panel. Grouping by MRP splits the batch into two
        ' rows, 7 at the first MRP and 5 at 35, which sum to 12.
        EditCell(frm, 0, "itemcode", "1")
        Assert.Equal(2, frm.GridStock.Rows.Count)
        Assert.Equal("12", frm.stockqty.Text)
        frm.Close()
    End Sub

    <Fact>
    Sub NumericCell_RefusesALetterAndASecondPoint()
        Dim frm = OpenScreen()
        frm.cmdNew.PerformClick()
        frm.BAdd1.PerformClick()
        frm.DataGridView1.CurrentCell = frm.DataGridView1.Rows(0).Cells("qty")
        frm.DataGridView1.BeginEdit(True)
        Dim box = frm.DataGridView1.EditingControl
        ' With 1.5 already typed, a letter and a second point are refused (Handled is True), while
        ' a digit passes.
        box.Text = "1.5"
        Dim refused = Function(c As Char)
                          Dim e As New KeyPressEventArgs(c)
                          Raise(box, "OnKeyPress", e)
                          Return e.Handled
                      End Function
        Assert.Equal({True, True, False}, {refused("a"c), refused("."c), refused("7"c)})
        ' Once the text has no point, a point is accepted again.
        box.Text = "15"
        Assert.False(refused("."c))
        frm.Close()
    End Sub

End Class
