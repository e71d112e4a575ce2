''' <summary>
''' The report window: shows the HTML report that a screen builds for printing.
''' </summary>
Public Class ShowHTMLRpt
    Inherits Form

    Friend WithEvents WebBrowser1 As New WebBrowser With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "Report"
        Size = New Size(1000, 700)
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(WebBrowser1)
    End Sub
End Class
