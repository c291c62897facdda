''' <summary>
''' The report window: shows the HTML that a screen builds for its printout.
''' </summary>
Public Class ShowHTMLRpt

End Class
