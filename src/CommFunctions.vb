' Shared functions of the screens: division, masters, period, numbering and GL posting.
Public Module CommFunctions

    ' The one division of the line and total math: 0 when mDen is 0.
    Public Function calcDiv(ByVal mNum As Double, ByVal mDen As Double) As Double
        If mDen = 0 Then Return 0
        Return mNum / mDen
    End Function

    ' The icloca row of a store; a blank branch finds the store in any branch.
    Public Function GetICLoca(ByVal mBranCode As String, ByVal mLocaCode As Double) As DataTable
        Dim mQuery As String = "select * from icloca where locacode=@p0 "
        If Len(Trim(mBranCode)) > 0 Then mQuery = mQuery & "and brancode=@p1 "
        Return getdata(dsnCompType, dsnCompStr, mQuery, mLocaCode, Val(mBranCode))
    End Function

    Public Function GetADBranches(ByVal mBranCode As String) As DataTable
        Return getdata(dsnCompType, dsnCompStr, "select * from adbranches where brancode=@p0", Val(mBranCode))
    End Function

    ' Whether the date lies in the open accounting period, perdfrom to perdupto of adsetup.
    Public Function ChckPerd(ByVal mDate As Date) As Boolean
        Dim tbl As DataTable = getdata(dsnCompType, dsnCompStr, "select count(*) as cnt from adsetup where @p0 between perdfrom and perdupto", mDate.Date)
        If tbl.Rows.Count <= 0 Then Return False
        Return Val(tbl.Rows(0).Item("cnt")) > 0
    End Function

    ' The next voucher number of the branch and type: "1", "2", ... cancelled vouchers keep theirs.
    Public Function ChckGLVno(ByVal mDate As Date, ByVal mVochType As String, ByVal mBranCode As String) As String
        Dim tbl As DataTable = getdata(dsnCompType, dsnCompStr, "select ifnull(max(cast(vochno as unsigned)),0)+1 as vochno from glmast" & sYearTag & " where brancode=@p0 and vochtype=@p1", Val(mBranCode), mVochType)
        If tbl.Rows.Count <= 0 Then Return ""
        Return CStr(tbl.Rows(0).Item("vochno"))
    End Function

    ' Posts the saved voucher to gltran in place of any posting it had. A purchase debits the stock
    ' account of adsetup with the lines' cost and credits the vendor with the bill less cartage and
    ' the cartage account with the cartage; any other type (a return) posts the other way round.
    Public Sub GenrGLLink(ByVal mBranCode As String, ByVal mVochType As String, ByVal mVochNo As String)
        Dim mast, cost, setup As DataTable
        Dim mSign As Integer = IIf(mVochType = "PUR", 1, -1)
        RemoveGLLink(mBranCode, mVochType, mVochNo)
        mast = getdata(dsnCompType, dsnCompStr, "select * from glmast" & sYearTag & " where brancode=@p0 and vochtype=@p1 and vochno=@p2", Val(mBranCode), mVochType, mVochNo)
        cost = getdata(dsnCompType, dsnCompStr, "select ifnull(sum(itemconsprice),0) as cost from ictran" & sYearTag & " where (iscancel is null or iscancel<=0) and brancode=@p0 and vochtype=@p1 and vochno=@p2", Val(mBranCode), mVochType, mVochNo)
        setup = getdata(dsnCompType, dsnCompStr, "select * from adsetup")
        If mast.Rows.Count <= 0 Or cost.Rows.Count <= 0 Or setup.Rows.Count <= 0 Then
            mErrMessage = "No voucher, cost or adsetup row to post"
            Exit Sub
        End If
        With mast.Rows(0)
            PostGLLine(mBranCode, mVochType, mVochNo, .Item("vochdate"), setup.Rows(0).Item("stckacct"), Val(cost.Rows(0).Item("cost")) * mSign)
            PostGLLine(mBranCode, mVochType, mVochNo, .Item("vochdate"), .Item("corrcode"), (Val(.Item("cartamnt")) - Val(.Item("salesamnt"))) * mSign)
            If Val(.Item("cartamnt")) <> 0 Then
                PostGLLine(mBranCode, mVochType, mVochNo, .Item("vochdate"), .Item("cartcode"), -Val(.Item("cartamnt")) * mSign)
            End If
        End With
    End Sub

    ' One gltran line: a positive amount is a debit, a negative one a credit.
    Private Sub PostGLLine(ByVal mBranCode As String, ByVal mVochType As String, ByVal mVochNo As String, ByVal mVochDate As Object, ByVal mAcctCode As Object, ByVal mAmount As Double)
        Dim mMessage As String
        mMessage = exec_sql(dsnCompType, dsnCompStr, "insert into gltran" & sYearTag & "(brancode,vochtype,vochno,vochdate,acctcode,debit,credit,iscancel) values(@p0,@p1,@p2,@p3,@p4,@p5,@p6,0)",
                            Val(mBranCode), mVochType, mVochNo, mVochDate, mAcctCode, Math.Round(Math.Max(mAmount, 0), 2), Math.Round(Math.Max(-mAmount, 0), 2))
        If Len(mMessage) > 0 Then mErrMessage = mMessage
    End Sub

    ' Removes the voucher's posting from gltran.
    Public Sub RemoveGLLink(ByVal mBranCode As String, ByVal mVochType As String, ByVal mVochNo As String)
        Dim mMessage As String
        mMessage = exec_sql(dsnCompType, dsnCompStr, "delete from gltran" & sYearTag & " where brancode=@p0 and vochtype=@p1 and vochno=@p2", Val(mBranCode), mVochType, mVochNo)
        If Len(mMessage) > 0 Then mErrMessage = mMessage
    End Sub

End Module
