Imports System.IO

' The start, a linked document, access rights and closing.
Public Class StartTests

    <Fact>
    Sub Start_SetsTitleBranchAndDefaultStore()
        Dim frm = OpenScreen()
        ' The title ends with the last write time of SYROTO.dll in the component folder, formatted
        ' by CStr.
        Dim rel = File.GetLastWriteTime(Path.Combine(sComponentPath, "SYROTO.dll"))
        Assert.Equal("Purchase Entry @ Demo Company (admin) Rel. " & CStr(rel), frm.Text)
        Assert.Equal("1 - Head Office", frm.cmdSwBranch.Text)
        Assert.Equal("PUR", frm.vochtype.Text)
        frm.cmdNew.PerformClick()
        Assert.Equal("**NEW**", frm.vochno.Text)
        ' A new line's store defaults to code 2, Back Store.
        frm.BAdd1.PerformClick()
        Assert.Equal(2.0, Cell(frm, 0, "locacode"))
        Assert.Equal("Back Store", Cell(frm, 0, "locadesc"))
        frm.Close()
    End Sub

    <Fact>
    Sub LinkedDocument_OpensWithTheVoucherLoaded()
        OpenSaved().Close()
        Dim frm = Reopen("PUR", "1")
        Assert.Equal("1", frm.vochno.Text)
        Assert.Equal("Acme Supplies", frm.prtyname.Text)
        Assert.Equal("Paracetamol 500mg", Cell(frm, 0, "itemdesc"))
        ' The net amount is the 131.25 of goods plus 20.00 of cartage.
        Assert.Equal(151.25, Val(frm.nnetamnt.Text))
        frm.Close()
    End Sub

    <Fact>
    Sub AccessRights_EnableNewEditDeleteAndPrint()
        OpenSaved().Close()
        ' Each digit of the access string enables New, Edit, Delete and Print, in that order, and
        ' the button states are read back into the same four-digit form.
        For Each access In {"1000", "0100", "0010", "0001"}
            Dim frm = Reopen("PUR", "1", access)
            Assert.Equal(access, String.Concat({frm.cmdNew, frm.cmdEdt, frm.cmdDel, frm.cmdPrint}.Select(Function(b) If(b.Enabled, "1", "0"))))
            frm.Close()
        Next
    End Sub

    <Fact>
    Sub Close_ByButtonAndBothExitItems()
        Dim frm = OpenScreen()
        frm.cmdExt.PerformClick()
        Assert.True(frm.IsDisposed)
        ' Reopening with an empty voucher number gives a fresh form for the next exit path.
        frm = Reopen("PUR", "")
        frm.ExitToolStripMenuItem.PerformClick()
        Assert.True(frm.IsDisposed)
        frm = Reopen("PUR", "")
        frm.ExitToolStripMenuItem2.PerformClick()
        Assert.True(frm.IsDisposed)
    End Sub

End Class
