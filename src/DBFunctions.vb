Imports MySql.Data.MySqlClient

' The company database: MariaDB or MySQL through MySql.Data.
Public Module DBFunctions

    Public dsnCompType As String = "MySQL"
    Public dsnCompStr As String = ""
    ' The open transaction, if any: getdata and exec_sql run on its connection until EndTran.
    Private mTran As MySqlTransaction
    Private mTranError As String = ""

    ' The screens' SQL uses the two-argument isnull(a,b), which MySQL and MariaDB call ifnull(a,b).
    ' Values of new SQL come in as @p0, @p1, ... in the order given.
    Private Function NewCommand(ByVal dbType As String, ByVal conn As MySqlConnection, ByVal mQuery As String, ByVal values() As Object) As MySqlCommand
        If UCase(Trim(dbType)) = "MYSQL" Then
            mQuery = Replace(mQuery, "isnull(", "ifnull(", 1, -1, CompareMethod.Text)
        End If
        Dim cmd As New MySqlCommand(mQuery, conn, mTran)
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return cmd
    End Function

    ' Runs a select and returns its rows; a database error gives an empty table.
    Public Function getdata(ByVal dbType As String, ByVal connStr As String, ByVal mQuery As String, ByVal ParamArray values() As Object) As DataTable
        Dim tbl As New DataTable
        Dim conn As MySqlConnection = If(mTran Is Nothing, New MySqlConnection(connStr), mTran.Connection)
        Try
            Using da As New MySqlDataAdapter(NewCommand(dbType, conn, mQuery, values))
                da.Fill(tbl)
            End Using
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
            tbl = New DataTable
        Finally
            If mTran Is Nothing Then conn.Dispose()
        End Try
        Return tbl
    End Function

    ' Runs an insert, update or delete; returns "" when it worked, else the database's message.
    Public Function exec_sql(ByVal dbType As String, ByVal connStr As String, ByVal mQuery As String, ByVal ParamArray values() As Object) As String
        Dim conn As MySqlConnection = If(mTran Is Nothing, New MySqlConnection(connStr), mTran.Connection)
        Try
            If mTran Is Nothing Then conn.Open()
            NewCommand(dbType, conn, mQuery, values).ExecuteNonQuery()
        Catch ex As Exception
            If mTran IsNot Nothing And Len(mTranError) <= 0 Then mTranError = ex.Message
            Return ex.Message
        Finally
            If mTran Is Nothing Then conn.Dispose()
        End Try
        Return ""
    End Function

    ' Starts a transaction that the statements up to EndTran run in. One that a screen left open,
    ' stopped by an error before its EndTran, is rolled back first.
    Public Sub BeginTran(ByVal connStr As String)
        If mTran IsNot Nothing Then EndTran("left open")
        Dim conn As New MySqlConnection(connStr)
        conn.Open()
        mTran = conn.BeginTransaction()
        mTranError = ""
    End Sub

    ' Commits the transaction when mMessage is blank and no statement in it failed, else rolls it
    ' back. Returns mMessage, or when that is blank the first failed statement's message.
    Public Function EndTran(ByVal mMessage As String) As String
        Dim tran As MySqlTransaction = mTran
        Dim conn As MySqlConnection = tran.Connection
        mTran = Nothing
        If Len(Trim(mMessage)) <= 0 Then mMessage = mTranError
        Try
            If Len(Trim(mMessage)) <= 0 Then tran.Commit() Else tran.Rollback()
        Catch ex As Exception
            If Len(Trim(mMessage)) <= 0 Then mMessage = ex.Message
        End Try
        conn.Dispose()
        Return mMessage
    End Function

    ' Whether any row of mTable meets the where-clause mWhere.
    Public Function check_tranexist(ByVal dbType As String, ByVal connStr As String, ByVal mTable As String, ByVal mWhere As String) As Boolean
        Dim tbl As DataTable = getdata(dbType, connStr, "select count(*) as cnt from " & mTable & " where " & mWhere)
        If tbl.Rows.Count <= 0 Then Return False
        Return Val(tbl.Rows(0).Item("cnt")) > 0
    End Function

End Module
