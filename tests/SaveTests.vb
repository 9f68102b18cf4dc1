' Saving a purchase or a return, the checks that refuse a save, numbering and the
' GL posting.
Public Class SaveTests

    <Fact>
    Sub Save_WritesVoucherStockAndBalancedLedger()
        Dim frm = OpenScreen()
        EnterPurchase(frm)
        ' A 20% invoice discount turns the 131.25 of goods into 105.00, and the 20.00 of cartage
        ' brings the bill to 125.00.
        frm.invdiscp.Text = "20"
        ' The apostrophe in the reference has to come back unchanged after the save and after the
        ' reload.
        frm.refno.Text = "INV-'88"
        Assert.Equal("Acme Supplies", frm.prtyname.Text)
        Assert.Equal("555-0101", frm.telno.Text)
        frm.cmdSav.PerformClick()
        ' Seen collects the messages the screen showed, so an empty list means the save raised
        ' none.
        Assert.Empty(Seen)
        Assert.Equal("1", frm.vochno.Text)
        Assert.True(frm.DataGridView1.ReadOnly)
        Assert.True(frm.cmdEdt.Enabled)
        ' 131.25 less 20% (26.25) plus 20 of cartage.
        Assert.Equal("125.00", Scalar("select salesamnt from glmast where vochtype='PUR' and vochno='1'"))
        ' A purchase posts stock in as a debit with sign 1 for the 10 units.
        Assert.Equal("D|1|10.0000", Scalar("select concat(drcrtype,'|',drcrsign,'|',qty) from ictran where vochno='1'"))
        ' The inward cost rate is the 125.00 total cost over the 10 units, which gives 12.5000
        ' each.
        Assert.Equal("10.0000|12.5000", Scalar("select concat(costqty,'|',costrate) from ictraninw where itembatchno='B7'"))
        ' The stock account takes the cost, the vendor the bill less cartage, the cartage account the rest.
        Assert.Equal("1001:125.00-0.00 2001:0.00-105.00 3001:0.00-20.00", Scalar("select group_concat(acctcode,':',debit,'-',credit order by acctcode separator ' ') from gltran where vochno='1'"))
        Assert.Equal(1, frm.DataGridView1.Rows.Count)
        Assert.Equal("INV-'88", Scalar("select refno from glmast where vochno='1'"))
        frm.Close()
        frm = Reopen("PUR", "1")
        Assert.Equal("INV-'88", frm.refno.Text)
        frm.Close()
    End Sub

    <Fact>
    Sub Save_TakesALineWhoseExpiryIsCleared()
        Dim frm = OpenScreen()
        EnterPurchase(frm)
        ' A cleared cell holds the grid's null value.
        frm.DataGridView1.Rows(0).Cells("expdate").Value = DBNull.Value
        frm.cmdSav.PerformClick()
        Assert.Equal("1", frm.vochno.Text)
        ' The line saves with no expiry shown and with batch id 1_.
        Assert.Equal("|1_", Scalar("select concat(expdate,'|',batchid) from ictran where vochno='1'"))
        frm.Close()
    End Sub

    <Fact>
    Sub Save_WritesAYearTaggedCompanyIntoItsYearTables()
        Dim frm = OpenScreen()
        ' Each table gets a _y copy with the same structure and rows, so the year tables start out
        ' matching the base ones.
        For Each table In {"glaccts", "glmast", "gltran", "icitems", "icloca", "ictran", "ictraninw", "ictrancns"}
            exec_sql(dsnCompType, dsnCompStr, "drop table if exists " & table & "_y; create table " & table & "_y like " & table & "; insert into " & table & "_y select * from " & table)
        Next
        sYearTag = "_y"
        EnterPurchase(frm)
        frm.cmdSav.PerformClick()
        Assert.Empty(Seen)
        Assert.Equal("1", frm.vochno.Text)
        Assert.Equal("2001|151.25", Scalar("select concat(corrcode,'|',salesamnt) from glmast_y where vochno='1'"))
        ' The base glmast stays empty, while gltran_y receives the three postings for stock,
        ' vendor and cartage.
        Assert.Equal("0|3", Scalar("select concat((select count(*) from glmast),'|',(select count(*) from gltran_y))"))
        frm.Close()
    End Sub

    <Fact>
    Sub Save_RefusesEachCheckWithItsMessage()
        Dim frm = OpenScreen()
        ' Saving a new voucher with no lines is refused with the zero-quantity message, which is
        ' the first entry of Seen.
        frm.cmdNew.PerformClick()
        frm.cmdSav.PerformClick()
        EnterPurchase(frm)
        EditCell(frm, 0, "qty", "0")
        frm.cmdSav.PerformClick()
        EditCell(frm, 0, "qty", "10")
        frm.corrcode.Text = ""
        frm.cmdSav.PerformClick()
        frm.corrcode.Text = "2001"
        frm.cartcode.Text = ""
        frm.cmdSav.PerformClick()
        frm.cartcode.Text = "3001"
        ' Dates 31 days on either side of today are refused, while 30 days ahead is accepted
        ' further down.
        frm.vochdate.Value = Today.AddDays(-31)
        frm.cmdSav.PerformClick()
        frm.vochdate.Value = Today.AddDays(31)
        frm.cmdSav.PerformClick()
        Dim zeroQty = "Document with Zero or Negative Quantity not acceptable, Document cannot be Saved!"
        Assert.Equal({zeroQty, zeroQty, "Invalid Party Code, Document cannot be Saved!", "Invalid Cartage Code, Document cannot be Saved!", "Invalid Date", "Invalid Date"}, Seen)
        ' Every refusal leaves the database untouched and the voucher still unnumbered.
        Assert.Equal("0", Scalar("select count(*) from glmast"))
        Assert.Equal("**NEW**", frm.vochno.Text)
        frm.vochdate.Value = Today.AddDays(30)
        frm.cmdSav.PerformClick()
        Assert.Equal("1", frm.vochno.Text)
        frm.Close()
    End Sub

    <Fact>
    Sub Save_NumbersPastNineAndKeepsCancelledNumbers()
        Dim frm = OpenScreen()
        For n = 1 To 9
            ' Vouchers 1 to 9 already exist, and 9 is cancelled.
            exec_sql(dsnCompType, dsnCompStr, "insert into glmast(brancode,vochtype,vochno,vochdate,iscancel) values(1,'PUR',@p0,curdate(),@p1)", CStr(n), If(n = 9, 1, 0))
        Next
        EnterPurchase(frm)
        frm.cmdSav.PerformClick()
        ' The next number is 10, one past the cancelled 9, so a cancelled number is not reused.
        Assert.Equal("10", frm.vochno.Text)
        frm.Close()
    End Sub

    <Fact>
    Sub PurchaseReturn_SavesStockOutAndPostsTheOtherWay()
        Dim frm = OpenScreen("PRT")
        EnterPurchase(frm)
        frm.cmdSav.PerformClick()
        Assert.Equal("1", frm.vochno.Text)
        ' A return takes stock out: it uses credit type C, sign -1, and puts the 10 units in the
        ' credit quantity.
        Assert.Equal("C|-1|10.0000", Scalar("select concat(drcrtype,'|',drcrsign,'|',crqty) from ictran where vochtype='PRT'"))
        ' The postings mirror a purchase: stock is credited the full 151.25, the vendor is debited
        ' 131.25 and cartage is debited 20.00.
        Assert.Equal("1001:0.00-151.25 2001:131.25-0.00 3001:20.00-0.00", Scalar("select group_concat(acctcode,':',debit,'-',credit order by acctcode separator ' ') from gltran where vochtype='PRT'"))
        frm.Close()
    End Sub

    <Fact>
    Sub Database_AFailingSelectGivesNoRowsAndAFailingStatementItsMessage()
        OpenScreen().Close()
        ' A select on a missing table yields an empty table rather than throwing.
        Assert.Equal(0, getdata(dsnCompType, dsnCompStr, "select * from nosuchtable").Rows.Count)
        ' A failing statement returns the database's error text, which names the table.
        Assert.Contains("nosuchtable", exec_sql(dsnCompType, dsnCompStr, "update nosuchtable set a=1"))
        Assert.False(check_tranexist(dsnCompType, dsnCompStr, "glmast", "vochno='1'"))
    End Sub

End Class
