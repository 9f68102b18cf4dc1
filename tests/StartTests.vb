Imports System.IO

' Jobs 1, 2, 14 and 16: the start, a linked document, access rights and closing.
Public Class StartTests

    <Fact>
    Sub Start_SetsTitleBranchAndDefaultStore()
        Dim frm = OpenScreen()
        Dim rel = File.GetLastWriteTime(Path.Combine(sComponentPath, "SYROTO.dll"))
        Assert.Equal("Purchase Entry @ Demo Company (admin) Rel. " & CStr(rel), frm.Text)
        Assert.Equal("1 - Head Office", frm.cmdSwBranch.Text)
        Assert.Equal("PUR", frm.vochtype.Text)
        frm.cmdNew.PerformClick()
        Assert.Equal("**NEW**", frm.vochno.Text)
        frm.BAdd1.PerformClick()
        Assert.Equal(2.0, Cell(frm, 0, "locacode"))
        Assert.Equal("Back Store", Cell(frm, 0, "locadesc"))
        frm.Close()
    End Sub

End Class
