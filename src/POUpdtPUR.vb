' Drives a voucher form whose type comes from sFormpara and whose records sit in the year-tagged
' glmast table. On load it builds the caption from the component DLL's write time, reads add,
' edit, delete and print rights from sAccess, and resolves a default location from adsetup and
' GetICLoca. It then either preloads a linked voucher number or clears it before calling InitReco.
' InitReco looks the voucher up and sets CurRec before RefrForm and ActiForm run. The Enter key
' moves focus like Tab on most input controls.
Imports MySql.Data.MySqlClient
Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents prtyname As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents telno As System.Windows.Forms.TextBox
    Friend WithEvents address As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents h_corrcode As System.Windows.Forms.Button
    Friend WithEvents corrcode As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents refno As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents remarks As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents brancode As System.Windows.Forms.TextBox
    Friend WithEvents vochdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents vochtype As System.Windows.Forms.TextBox
    Friend WithEvents vochno As System.Windows.Forms.TextBox
    Friend WithEvents linkvochno As System.Windows.Forms.TextBox
    Friend WithEvents cmdCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents h_cartcode As System.Windows.Forms.Button
    Friend WithEvents cartcode As System.Windows.Forms.TextBox
    Friend WithEvents cartdesc As System.Windows.Forms.TextBox
    Friend WithEvents txtcartcode As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tstaxamnt As System.Windows.Forms.TextBox
    Friend WithEvents tqty As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents gnetamnt As System.Windows.Forms.TextBox

    ''' <summary>
    ''' These VariantType fields act as state flags rather than types: Empty means no current record
    ''' or mode, and CurRec becomes Null once InitReco finds an existing voucher.
    ''' </summary>
    Private ActiInit, CurRec, AddMode As VariantType
    Private mQuery As String
    Private mCurrDate As Date
    Private AlowAdd, AlowEdt, AlowDel, AlowPrnt As Boolean
    Private mlocacode_defa As Double
    Private mlocadesc_defa As String

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' WParam carries only the bare virtual-key code, so Shift+Enter or Ctrl+Enter also match
        ' Keys.Enter here.
        Dim keyCode As Keys = CType(msg.WParam.ToInt32(), Keys)
        Select Case keyCode
            Case Keys.Enter
                ' Type names are upper-cased on both sides, so "Checkbox" still matches the
                ' CheckBox class name "CHECKBOX".
                Select Case ActiveControl.GetType().Name.Trim.ToUpper
                    Case "NumericUpDown".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "TextBox".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "RadioButton".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "DateTimePicker".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "ComboBox".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "Checkbox".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "TabControl".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    ' This case has no body, so Enter on a SplitContainer leaves the Select and
                    ' the function returns its default False.
                    Case "Splitcontainer".ToUpper
                    Case Else
                        Return MyBase.ProcessCmdKey(msg, keyData)
                End Select
            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub POUpdtPUR_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim loca As DataTable
        Dim tbl As DataTable
        Dim RelDate As String
        RelDate = ""
        Dim mFormFile As String
        ' RelDate stays empty when the DLL is absent from sComponentPath; otherwise the Date is
        ' turned into text in the current culture.
        mFormFile = Me.GetType.Assembly.GetName.Name
        mFormFile = mFormFile & ".dll"
        If System.IO.File.Exists(sComponentPath & "\" & mFormFile) Then
            RelDate = System.IO.File.GetLastWriteTime(sComponentPath & "\" & mFormFile)
        End If
        Me.Text = sMenudesc & " @ " & sCompName & " (" & sUserId & ") Rel. " & RelDate
        'Get user access
        AlowAdd = Mid$(sAccess, 1, 1) = "1"
        AlowEdt = Mid$(sAccess, 2, 1) = "1"
        AlowDel = Mid$(sAccess, 3, 1) = "1"
        AlowPrnt = Mid$(sAccess, 4, 1) = "1"

        '<<<< Variant initialization >>>>
        ActiInit = VariantType.Empty
        CurRec = VariantType.Empty
        AddMode = VariantType.Empty

        '<<<< Document settings >>>>
        vochtype.Text = sFormpara
        mCurrDate = Now
        Me.KeyPreview = True

        cmdSwBranch.Visible = True
        cmdSwBranch.Text = sBranCode & " - " & sBranDesc
        brancode.Text = sBranCode

        ' Location 1 is the fallback when adsetup has no rows or its defaloca is null; otherwise
        ' the first row's value wins.
        mlocacode_defa = 1
        tbl = getdata(dsnCompType, dsnCompStr, "select * from adsetup")
        If tbl.Rows.Count <= 0 Then
        Else
            If IsDBNull(tbl.Rows(0).Item("defaloca")) Then
            Else
                mlocacode_defa = Val(tbl.Rows(0).Item("defaloca"))
            End If
        End If

        mlocadesc_defa = ""
        ' The location description stays "" when GetICLoca returns no row or a null locadesc.
        loca = GetICLoca("", mlocacode_defa)
        If loca.Rows.Count <= 0 Then
        Else
            If IsDBNull(loca.Rows(0).Item("locadesc")) Then
            Else
                mlocadesc_defa = Trim(loca.Rows(0).Item("locadesc"))
            End If
        End If

        CurRec = VariantType.Empty
        AddMode = VariantType.Empty
        ' A non-blank sLinkDoc preloads that voucher number so InitReco can find it. Otherwise
        ' RefrRows blanks vochno, and InitReco skips the search.
        If Len(Trim(sLinkDoc)) <> 0 Then
            TabControl1.SelectedTab = TabPage1
            brancode.Text = sBranCode
            vochno.Text = sLinkDoc
        Else
            brancode.Text = sBranCode
            RefrRows()
        End If
        ' InitReco searches only while AddMode is Empty, so it is reset just before the call.
        AddMode = VariantType.Empty
        InitReco()
    End Sub

    Private Sub RefrRows()
        vochno.Text = ""
    End Sub

    Private Sub InitReco()
        Dim tbl As DataTable

        If AddMode = VariantType.Empty Then
            CurRec = VariantType.Empty
            AddMode = VariantType.Empty
            ' With a blank voucher number no query runs and CurRec stays Empty.
            If Len(Trim(vochno.Text)) <> 0 Then
                '<<<<search exist doc>>>>
                mQuery = "select a.* "
                mQuery = mQuery & "from glmast" & sYearTag & " a "
                mQuery = mQuery & "where "
                ' The branch is passed through Val and left unquoted, while voucher type and
                ' number are escaped and quoted; sYearTag picks which glmast table is read.
                mQuery = mQuery & "a.brancode=" & Val(brancode.Text) & " "
                mQuery = mQuery & "and a.vochtype='" & MySqlHelper.EscapeString(Trim(vochtype.Text)) & "' and a.vochno='" & MySqlHelper.EscapeString(Trim(vochno.Text)) & "' "
                mQuery = mQuery & "order by a.brancode,a.vochtype,a.vochno "
                tbl = getdata(dsnCompType, dsnCompStr, mQuery)
                ' Only existence is recorded: the fetched row is not copied into any control here.
                If tbl.Rows.Count >= 1 Then
                    CurRec = VariantType.Null
                End If
            End If
        End If
        ' RefrForm and ActiForm run on every path, whether or not a search happened or found
        ' anything.
        RefrForm()
        ActiForm()
    End Sub

End Class
