' The report window: shows the HTML that the caller puts in WebBrowser1.
Public Class ShowHTMLRpt
    Inherits System.Windows.Forms.Form

    Friend WithEvents WebBrowser1 As New WebBrowser

    Public Sub New()
        Me.Text = "Report"
        Me.ClientSize = New Size(1000, 700)
        Me.StartPosition = FormStartPosition.CenterParent
        WebBrowser1.Dock = DockStyle.Fill
        Me.Controls.Add(WebBrowser1)
    End Sub

End Class
