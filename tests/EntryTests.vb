' A new purchase, its line math, totals, invoice discount and cartage shares.
Public Class EntryTests

    <Fact>
    Sub NewPurchase_ComputesLinesTotalsAndShares()
        ' OpenScreen reloads seed.sql, so items 1 and 2 and their tax rates come from those test
        ' masters.
        Dim frm = OpenScreen()
        frm.cmdNew.PerformClick()
        Assert.Equal("**NEW**", frm.vochno.Text)
        Assert.Equal(Today, frm.vochdate.Value.Date)
        frm.BAdd1.PerformClick()
        EditCell(frm, 0, "itemcode", "1")
        Assert.Equal("Paracetamol 500mg", Cell(frm, 0, "itemdesc"))
        Assert.Equal(5.0, Cell(frm, 0, "staxpct"))
        EditCell(frm, 0, "qty", "10")
        EditCell(frm, 0, "rate", "12.5")
        EditCell(frm, 0, "discpct", "2")
        ' 125.00 less a discount of 2.5 kept as 2, then 5% tax on 123.
        Assert.Equal(125.0, Cell(frm, 0, "amount"))
        Assert.Equal(2.0, Cell(frm, 0, "discamnt"))
        Assert.Equal(6.15, Cell(frm, 0, "staxamnt"))
        Assert.Equal(129.15, Cell(frm, 0, "netamnt"))
        frm.BAdd1.PerformClick()
        EditCell(frm, 1, "itemcode", "2")
        EditCell(frm, 1, "qty", "4")
        EditCell(frm, 1, "rate", "20")
        Assert.Equal(88.0, Cell(frm, 1, "netamnt"))
        ' Totals add the two lines: qty 10 + 4, amount 125 + 80, and net 129.15 + 88, where each
        ' net is amount less line discount plus tax.
        Assert.Equal(14.0, Val(frm.tqty.Text))
        Assert.Equal(205.0, Val(frm.tamount.Text))
        Assert.Equal(217.15, Val(frm.tnetamnt.Text), 2)
        ' 20% of the net is 43.43 and cartage 41; both are shared by gross amount, the last line
        ' taking what is left.
        frm.invdiscp.Text = "20"
        ' Each of these text changes raises its TextChanged handler, which runs RefrTotal in entry
        ' mode, so setting the fields alone recomputes every total and share.
        frm.cartamnt.Text = "41"
        Assert.Equal(43.43, Val(frm.invdisca.Text), 2)
        Assert.Equal(214.72, Val(frm.nnetamnt.Text), 2)
        ' Row 0 gets -26.48 of discount (43.43 / 205 x 125) and +25.00 of cartage (41 / 205 x
        ' 125); row 1 takes the remainders, -16.95 and +16.00.
        Assert.Equal(-1.48, Val(Cell(frm, 0, "othramnt")), 2)
        Assert.Equal(-0.95, Val(Cell(frm, 1, "othramnt")), 2)
        Assert.Equal(127.67, Val(Cell(frm, 0, "itemconsprice")), 2)
        Assert.Equal(87.05, Val(Cell(frm, 1, "itemconsprice")), 2)
        frm.DataGridView1.CurrentCell = frm.DataGridView1.Rows(1).Cells("qty")
        ' The asserts below expect the totals to follow the delete, leaving only row 0's quantity.
        frm.BDel1.PerformClick()
        Assert.Equal(1, frm.DataGridView1.Rows.Count)
        Assert.Equal(10.0, Val(frm.tqty.Text))
        frm.Close()
    End Sub

    <Fact>
    Sub Cartage_OnLinesWithoutAmountGoesWholeToTheLastLine()
        Dim frm = OpenScreen()
        frm.cmdNew.PerformClick()
        frm.BAdd1.PerformClick()
        frm.BAdd1.PerformClick()
        frm.cartamnt.Text = "20"
        ' Both lines have a zero amount, so row 0's rounded share is 0 and the last row absorbs
        ' all 20; with no discount, nnetamnt is just the cartage.
        Assert.Equal({0.0, 20.0}, {Val(Cell(frm, 0, "othramnt")), Val(Cell(frm, 1, "othramnt"))})
        Assert.Equal(20.0, Val(frm.nnetamnt.Text))
        frm.Close()
    End Sub

End Class
