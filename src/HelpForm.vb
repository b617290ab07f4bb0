Public Class HelpForm

    ''' <summary>
    ''' Navigate only after InitializeComponent creates WebBrowser1; Help folder sits beside the
    ''' executable.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        WebBrowser1.Navigate(Application.StartupPath & "\Help\help.htm")

    End Sub

End Class
