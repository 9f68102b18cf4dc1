' Session values of the logged-in user, set by the start and read by the screens.
Public Module CommModule

    Public sYearTag As String = ""
    Public sUserId As String = ""
    Public sBranCode As String = ""
    Public sBranDesc As String = ""
    Public sCompName As String = ""
    Public scompnameprint As String = ""
    ' Dates shown on the screens, and dates written into SQL text.
    Public sDTDefaultFMT As String = "dd-MMM-yyyy"
    Public sDtQuery As String = "yyyy-MM-dd"
    ' Previous / Next step only through vouchers of the last sReportLimitDays days; 0 is no limit.
    Public sReportLimitDays As Integer = 0
    Public mErrMessage As String = ""
    Public misErrors As Integer = 0
    ' The date picker's date: yyyy-MM-dd when it opens, dd-MM-yyyy when IsPickDate is True.
    Public sPickDate As String = ""
    Public IsPickDate As Boolean = False

End Module
