' The date picker: a calendar set to sPickDate (yyyy-MM-dd). OK hands the date picked back in
' sPickDate as dd-MM-yyyy with IsPickDate True; Cancel leaves IsPickDate as it was.
Public Class ADPickDate
    Inherits System.Windows.Forms.Form

    Friend WithEvents MonthCalendar1 As New MonthCalendar
    Friend WithEvents cmdOK As New Button
    Friend WithEvents cmdCancel As New Button

    Public Sub New()
        Me.Text = "Pick Date"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(260, 230)
        MonthCalendar1.Location = New Point(10, 10)
        MonthCalendar1.MaxSelectionCount = 1
        cmdOK.Text = "&OK"
        cmdOK.Location = New Point(90, 195)
        cmdCancel.Text = "&Cancel"
        cmdCancel.Location = New Point(175, 195)
        cmdCancel.DialogResult = DialogResult.Cancel
        Me.AcceptButton = cmdOK
        Me.CancelButton = cmdCancel
        Me.Controls.AddRange(New Control() {MonthCalendar1, cmdOK, cmdCancel})
    End Sub

    Private Sub ADPickDate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsDate(sPickDate) Then MonthCalendar1.SetDate(CDate(sPickDate))
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        sPickDate = Format(MonthCalendar1.SelectionStart, "dd-MM-yyyy")
        IsPickDate = True
        Me.Close()
    End Sub

End Class
