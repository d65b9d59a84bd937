Public Class BGWebConnect
    ''' <summary>
    ''' The URL is handed to the shell, which opens it with the default handler for its scheme;
    ''' bNewBrowser does not change that.
    ''' </summary>
    Public Sub Connect(ByVal sURL As String, Optional ByVal bNewBrowser As Boolean = True)
        ' ------------------------------------------------------------------------------------------------------------------------
        ' Purpose:          This method opens a Web site.
        ' Example usage:    Open a web site.
        ' Input parameters: sURL         String  A site's URL
        ' Return value:     n/a.
        ' Date:             02/20/2009 - (02/20/2009)
        ' Date modified:    02/20/2009 - (02/20/2009)
        ' ------------------------------------------------------------------------------------------------------------------------
        ' Mono does not start a URL through the shell, so on Unix the desktop's xdg-open opens it.
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Process.Start("xdg-open", sURL)
        Else
            Process.Start(sURL)
        End If
    End Sub
End Class
