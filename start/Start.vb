' The start: stands for the menu entry of the larger program that opens the purchase screen.
' Command line: voucher type (PUR, or e.g. PRT for returns), menu description, [document number].
Public Module Start

    Public Sub Main(ByVal args() As String)
        SetSession(args)
        Application.EnableVisualStyles()
        Application.Run(New POUpdtPUR)
    End Sub

    ' The site values come from the config file, the menu entry's from the command line.
    Public Sub SetSession(ByVal args() As String)
        Dim tbl As DataTable
        dsnCompType = ConfigurationManager.AppSettings("dsnCompType")
        dsnCompStr = ConfigurationManager.AppSettings("dsnCompStr")
        sCompName = ConfigurationManager.AppSettings("sCompName")
        scompnameprint = sCompName
        sUserId = ConfigurationManager.AppSettings("sUserId")
        sAccess = ConfigurationManager.AppSettings("sAccess")
        sBranCode = ConfigurationManager.AppSettings("sBranCode")
        sReportLimitDays = Val(ConfigurationManager.AppSettings("sReportLimitDays"))
        sFormpara = If(args.Length > 0, args(0), "PUR")
        sMenudesc = If(args.Length > 1, args(1), "Purchase Invoice")
        sLinkDoc = If(args.Length > 2, args(2), "")
        sComponentPath = IO.Path.GetDirectoryName(GetType(POUpdtPUR).Assembly.Location)
        sBranDesc = ""
        tbl = GetADBranches(sBranCode)
        If tbl.Rows.Count > 0 Then
            If Not IsDBNull(tbl.Rows(0).Item("brandesc")) Then sBranDesc = Trim(tbl.Rows(0).Item("brandesc"))
        End If
    End Sub

End Module
