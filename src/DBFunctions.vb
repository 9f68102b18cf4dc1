Imports MySql.Data.MySqlClient

' The company database: MariaDB or MySQL through MySql.Data.
Public Module DBFunctions

    Public dsnCompType As String = "MySQL"
    Public dsnCompStr As String = ""

    ' The screens' SQL uses the two-argument isnull(a,b), which MySQL and MariaDB call ifnull(a,b).
    ' Values of new SQL come in as @p0, @p1, ... in the order given.
    Private Function NewCommand(ByVal dbType As String, ByVal conn As MySqlConnection, ByVal mQuery As String, ByVal values() As Object) As MySqlCommand
        If UCase(Trim(dbType)) = "MYSQL" Then
            mQuery = Replace(mQuery, "isnull(", "ifnull(", 1, -1, CompareMethod.Text)
        End If
        Dim cmd As New MySqlCommand(mQuery, conn)
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return cmd
    End Function

    ' Runs a select and returns its rows; a database error gives an empty table.
    Public Function getdata(ByVal dbType As String, ByVal connStr As String, ByVal mQuery As String, ByVal ParamArray values() As Object) As DataTable
        Dim tbl As New DataTable
        Try
            Using conn As New MySqlConnection(connStr)
                Using da As New MySqlDataAdapter(NewCommand(dbType, conn, mQuery, values))
                    da.Fill(tbl)
                End Using
            End Using
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
            tbl = New DataTable
        End Try
        Return tbl
    End Function

    ' Runs an insert, update or delete; returns "" when it worked, else the database's message.
    Public Function exec_sql(ByVal dbType As String, ByVal connStr As String, ByVal mQuery As String, ByVal ParamArray values() As Object) As String
        Try
            Using conn As New MySqlConnection(connStr)
                conn.Open()
                NewCommand(dbType, conn, mQuery, values).ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Return ex.Message
        End Try
        Return ""
    End Function

    ' Whether any row of mTable meets the where-clause mWhere.
    Public Function check_tranexist(ByVal dbType As String, ByVal connStr As String, ByVal mTable As String, ByVal mWhere As String) As Boolean
        Dim tbl As DataTable = getdata(dbType, connStr, "select count(*) as cnt from " & mTable & " where " & mWhere)
        If tbl.Rows.Count <= 0 Then Return False
        Return Val(tbl.Rows(0).Item("cnt")) > 0
    End Function

End Module
