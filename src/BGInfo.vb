Public Class BGInfo
    Public Sub Info(ByVal sDomain As String, ByVal iVersion As Integer, ByVal iNumber As Integer)
        ' ------------------------------------------------------------------------------------------------------------------------
        ' Purpose:          This method opens our Web site's information page for a version.
        ' Example usage:    Help -> Info
        ' Input parameters: sDomain     String  A valid domain
        '                   iVersion    Integer The program's version
        '                   iNumber     Integer The program's version sub number
        ' Return value:     n/a.
        ' Date:             02/20/2009 - (02/20/2009)
        ' Date modified:    02/20/2009 - (02/20/2009)
        ' ------------------------------------------------------------------------------------------------------------------------
        Dim oWebConnect As BGWebConnect = New BGWebConnect
        ' Both numbers are padded to two digits: version 3, number 7 gives "v03n07", and the page
        ' becomes domain + "v03n07/v03n07.html".
        Dim sInfoFileName As String = "v" & Format(iVersion, "00") & "n" & Format(iNumber, "00")
        Dim sURL As String
        ' The slash is added only when missing, so the domain and the page folder are never run
        ' together and never doubled.
        If Right(sDomain, 1) <> "/" Then
            sDomain = sDomain & "/"
        End If
        sURL = sDomain
        sURL = sURL & sInfoFileName & "/" & sInfoFileName & ".html"
        With oWebConnect
            .Connect(sURL)
        End With
    End Sub
End Class
