Imports System.Net.Mail
Imports System.Text
Imports System.Text.RegularExpressions

Public Class HelpTests
    ''' <summary>The addresses the browser stand-in (stubs/xdg-open) is given, once it has the pages expected.</summary>
    Public Shared Function Browsed(ByVal iPages As Integer, ByVal action As Action) As String()
        Dim sLog As String = Path.Combine(Media.Folder, "browsed-" & Guid.NewGuid().ToString("N") & ".txt")
        Environment.SetEnvironmentVariable("XDG_OPEN_LOG", sLog)
        action()
        Threading.SpinWait.SpinUntil(Function() File.Exists(sLog) AndAlso File.ReadAllLines(sLog).Length >= iPages, 10000)
        ' SpinUntil's result is ignored: on a timeout this returns whatever lines were written, or
        ' an empty array if the file never appeared.
        Return If(File.Exists(sLog), File.ReadAllLines(sLog), New String() {})
    End Function

    <Fact>
    Public Sub AboutShowsTheProductVersionAndCredits()
        Ui.Run(Sub()
                   Dim seen As List(Of String) = Ui.Answering({DialogResult.OK}, Sub() Ui.Main.mnuAbout.PerformClick())
                   Assert.Contains("Sample Author", seen.Single())
                   Assert.StartsWith("版权所有 (c) 2009-" & Today.Year, seen.Single())
                   ' The last caption recorded is expected to be the About box's product name and
                   ' version.
                   Assert.Equal("My MP4Box GUI 1.0.0.0", Ui.Captions.Last())
               End Sub)
    End Sub

    <Fact>
    Public Sub CheckForUpdatesOpensTheDownloadPageAndOnYesTheDonatePage()
        ' Answering No opens only the download page; answering Yes opens the donate page as well,
        ' which is why the second call waits for two lines.
        Dim sNo() As String = Browsed(1, Sub() Ui.Run(Sub() Ui.Answering({DialogResult.No}, Sub() Ui.Main.mnuCheckUpdate.PerformClick())))
        Assert.Equal({"http://my-mp4box-gui.example/download.html"}, sNo)
        Dim sYes() As String = Browsed(2, Sub() Ui.Run(Sub() Ui.Answering({DialogResult.Yes}, Sub() Ui.Main.mnuCheckUpdate.PerformClick())))
        ' The two pages open at once, so they may arrive in either order.
        Assert.Equal({"http://my-mp4box-gui.example/donate.html", "http://my-mp4box-gui.example/download.html"}, sYes.OrderBy(Function(s) s))
    End Sub

    ''' <summary>View log opens each log in the Notepad stand-in (stubs/notepad.exe, which runs xmessage).</summary>
    <Fact>
    Public Sub ViewLogsOpenTheLogsOrSayTheyAreMissing()
        ' Each pair holds a log name and a function that picks that log's menu item from the main
        ' form, so one loop covers both View log commands.
        For Each pair In {Tuple.Create("mymp4box_gui.log", Function(w As frmMain) w.mnuViewLog), Tuple.Create("mp4box_log.log", Function(w As frmMain) w.mnuViewMP4BoxLog)}
            Dim sLog As String = Path.Combine(Application.StartupPath, pair.Item1)
            ' Deleting the log first makes the first click hit the missing-log message; the file
            ' written afterwards makes the second click open it with no message.
            File.Delete(sLog)
            Ui.Run(Sub()
                       Dim item As ToolStripMenuItem = pair.Item2(Ui.Main)
                       Assert.Equal({"日志文件不存在."}, Ui.Answering({DialogResult.OK}, Sub() item.PerformClick()))
                       File.WriteAllText(sLog, "logged")
                       Assert.Empty(Ui.Answering({}, Sub() item.PerformClick()))
                   End Sub)
            Dim sShown As String = Nothing
            ' The viewer runs as a separate process, so its command line is polled with pgrep for
            ' up to 10 seconds; sShown is kept so a failure shows what was running.
            Assert.True(Threading.SpinWait.SpinUntil(Function()
                                                         sShown = Media.Tool("pgrep", "-a xmessage")
                                                         Return sShown.Contains("-file " & sLog)
                                                     End Function, 10000), sShown)
            ' Closes every xmessage window so none is left running after the test.
            Media.Tool("pkill", "xmessage")
        Next
    End Sub

    ''' <summary>Reports go to the mail server on 127.0.0.1, which .ci/run keeps in this Maildir.</summary>
    Private Const csMailDir As String = "/tmp/mymp4box-gui-mail/new"

    ''' <summary>
    ''' Fill answers frmSendBugReport. It first presses Send with an empty body to check that the
    ''' dialog stays open, then sets the body and queues a second Send with BeginInvoke. That click
    ''' runs only after this handler has returned.
    ''' </summary>
    Private Shared Function Fill(ByVal sFrom As String, ByVal sBody As String) As Action(Of Form)
        Return Sub(f)
                   Dim report As frmSendBugReport = CType(f, frmSendBugReport)
                   report.txtBugFrom.Text = sFrom
                   report.txtBody.Text = ""
                   report.btnSend.PerformClick()
                   ' An empty body keeps the dialog open.
                   Assert.True(report.Visible)
                   report.txtBody.Text = sBody
                   report.BeginInvoke(New Action(Sub() report.btnSend.PerformClick()))
               End Sub
    End Function

    ''' <summary>One MIME encoded word (RFC 2047) of a header, as text.</summary>
    Private Shared Function DecodeWord(ByVal word As Match) As String
        Dim sText As String = word.Groups(2).Value
        If word.Groups(1).Value.ToUpper() = "B" Then Return Encoding.UTF8.GetString(Convert.FromBase64String(sText))
        Dim bytes As New List(Of Byte)
        Dim i As Integer = 0
        While i < sText.Length
            If sText(i) = "="c Then
                bytes.Add(Convert.ToByte(sText.Substring(i + 1, 2), 16))
                i += 3
            Else
                bytes.Add(CByte(If(sText(i) = "_"c, 32, AscW(sText(i)))))
                i += 1
            End If
        End While
        Return Encoding.UTF8.GetString(bytes.ToArray())
    End Function

    <Fact>
    Public Sub BugReportArrivesAtTheMailServerAndABadAddressShowsTheError()
        ' The Maildir is counted first, so exactly one new mail is expected even when earlier runs
        ' left mail there.
        Dim before As Integer = Directory.GetFiles(csMailDir).Length
        Ui.Run(Sub()
                   ' The setting is application-scoped, read from the entry program's config, here the runner's.
                   My_MP4Box_GUI.My.MySettings.Default("SmtpServer") = "127.0.0.1"
                   Dim seen As List(Of String) = Ui.Answering({Fill("reporter@example.com", "Crash when muxing"), DialogResult.OK}, Sub() Ui.Main.mnuSendBugReport.PerformClick())
                   Assert.StartsWith("感谢您的错误报告.", seen.Single())
                   ' The expected text is taken from the exception MailAddress throws for the same
                   ' input, so the message box must show exactly that exception's message.
                   Dim sError As String = Assert.ThrowsAny(Of FormatException)(Function() New MailAddress("not an address")).Message
                   Assert.Equal({sError}, Ui.Answering({Fill("not an address", "Body"), DialogResult.OK}, Sub() Ui.Main.mnuSendBugReport.PerformClick()))
               End Sub)
        ' Sorting by write time makes the last file the mail just sent; the bad-address report
        ' must add none, as the count check shows.
        Dim mails() As String = Directory.GetFiles(csMailDir).OrderBy(Function(s) File.GetLastWriteTime(s)).ToArray()
        Assert.Equal(before + 1, mails.Length)
        Dim sMail As String = File.ReadAllText(mails.Last())
        Assert.Contains("From: reporter@example.com", sMail)
        Assert.Contains("To: bugreports@mailhost.example", sMail)
        Assert.Contains("Crash when muxing", sMail)
        ' Carriage returns are dropped, and any newline followed by spaces or tabs is joined into
        ' one space, so a folded Subject header reads as a single line.
        Dim sHeaders As String = Regex.Replace(sMail.Replace(vbCr, ""), "\n[ \t]+", " ")
        Dim sSubject As String = Regex.Match(sHeaders, "^Subject: (.*)$", RegexOptions.Multiline).Groups(1).Value
        ' Each encoded word is replaced by its decoded text, together with any whitespace after
        ' it, so adjacent words join without gaps.
        sSubject = Regex.Replace(sSubject, "=\?utf-8\?([BQ])\?(.*?)\?=\s*", AddressOf DecodeWord, RegexOptions.IgnoreCase)
        Assert.Equal("My MP4Box GUI: 错误报告", sSubject)
    End Sub
End Class
