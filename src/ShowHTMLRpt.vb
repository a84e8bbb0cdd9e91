''' <summary>
''' The report window: WebBrowser1 shows the HTML page that a form hands to it.
''' </summary>
Public Class ShowHTMLRpt
End Class
