' The lookups of the screens' ">" buttons, F2 and "?".
Public Module HelpModule

    ' Lists the rows that helpKey names and returns the returnField of the row picked, or "" when
    ' none is. value is the item of a batch lookup and the voucher type of a voucher lookup.
    Public Function HelpShow(ByVal helpKey As String, ByVal formName As String, ByVal value As String, ByVal returnField As String, ByVal brancode As Integer, ByVal mFilter As String) As String
        Dim mQuery As String
        Select Case LCase(helpKey)
            Case "acctcode"
                mQuery = "select acctcode,acctdesc from glaccts where brancode=@p0 order by acctcode"
            Case "locacode"
                mQuery = "select locacode,locadesc from icloca where brancode=@p0 and (iscancel is null or iscancel<=0) and (inactive is null or inactive<=0) order by locacode"
            Case "itemcode"
                mQuery = "select itemcode,itemdesc,pkngunit from icitems where (iscancel is null or iscancel<=0) and (inactive is null or inactive<=0) order by itemcode"
            Case "itembatchno"
                mQuery = "select itembatchno,expdate,mrprate,batchid,sysbatchid from ictraninw where (iscancel is null or iscancel<=0) and itemcode=@p1 order by expdate desc,itembatchno"
            Case "brancode"
                mQuery = "select brancode,brandesc from adbranches order by brancode"
            Case "vochno"
                mQuery = "select vochno,vochdate,prtyname from glmast" & sYearTag & " where brancode=@p0 and vochtype=@p1 order by vochno"
            Case Else
                Return ""
        End Select
        Using vHelp As New MasterHelp
            vHelp.Text = "Select " & helpKey
            vHelp.mRetField = returnField
            vHelp.DataGridView1.DataSource = getdata(dsnCompType, dsnCompStr, mQuery, brancode, value)
            vHelp.ShowDialog()
            Return vHelp.mRetValue
        End Using
    End Function

End Module
