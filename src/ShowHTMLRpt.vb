''' <summary>
''' The report window: shows the HTML that a screen builds for its printout.
''' </summary>
Public Class ShowHTMLRpt

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

End Class
