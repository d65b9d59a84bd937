''' <summary>
''' Drives the Extract tab: files are dropped or opened, the track list fills, ticked tracks are
''' extracted, and ffprobe checks the written files after Ui.Run has returned. The first test counts
''' a start marker in mp4box_log.log before and after, to show that a second press during a running
''' extraction adds no run. It also checks that in each log the last start marker comes before the
''' last end marker.
''' </summary>
Public Class ExtractTests
    <Fact>
    Public Sub ExtractWritesEachTickedTrackAndMarksBothLogs()
        Ui.Run(Sub()
                   Dim w As frmMain = Ui.Main
                   w.tabMain.SelectedTab = w.tabpExtract
                   Ui.Drop(w.txtExtract, Media.Clip)
                   Assert.Equal(2, w.lstvExtract.Items.Count)
                   ' With no track ticked, Extract only shows one message, which OK dismisses.
                   Assert.Equal({"没有要分离的."}, Ui.Answering({DialogResult.OK}, Sub() w.btnExtract.PerformClick()))
                   ' Split gives one more piece than there are markers, so this is a baseline;
                   ' exactly one new run should raise it by one.
                   Dim iStarts As Integer = Split(Media.LogText("mp4box_log.log"), "*** 开始分离工作").Length
                   w.lstvExtract.Items(0).Checked = True
                   w.lstvExtract.Items(1).Checked = True
                   ' Extract pressed again while it runs starts nothing more.
                   Dim again As New System.Windows.Forms.Timer With {.Interval = 10}
                   AddHandler again.Tick, Sub()
                                              If Not w.BackgroundWorker1.IsBusy Then Return
                                              again.Stop()
                                              w.btnExtract.PerformClick()
                                          End Sub
                   again.Start()
                   Assert.Empty(Ui.Answering({}, Sub() w.btnExtract.PerformClick()))
                   again.Stop()
                   Assert.Equal(iStarts + 1, Split(Media.LogText("mp4box_log.log"), "*** 开始分离工作").Length)
                   For Each sLog As String In {"mymp4box_gui.log", "mp4box_log.log"}
                       Dim sText As String = Media.LogText(sLog)
                       Assert.True(sText.LastIndexOf("*** 开始分离工作") < sText.LastIndexOf("*** 结束分离工作"), sLog)
                   Next
               End Sub)
        Assert.Equal({"h264"}, Media.Probe(Path.Combine(Media.Folder, "clip_track1.h264"), "stream=codec_name"))
        Assert.Equal({"aac"}, Media.Probe(Path.Combine(Media.Folder, "clip_track2.aac"), "stream=codec_name"))
    End Sub

    ''' <summary>AVI tracks go out through -aviraw, timed text through -srt.</summary>
    <Fact>
    Public Sub ExtractTakesAviTracksAndSubtitlesFromOpenedFiles()
        Ui.Run(Sub()
                   Dim w As frmMain = Ui.Main
                   w.tabMain.SelectedTab = w.tabpExtract
                   ' Both files go to the open dialog as one pipe-separated answer; opening them
                   ' shows one message, and OK closes it.
                   Dim seen As List(Of String) = Ui.Answering({Media.Avi & "|" & Media.Subbed, DialogResult.OK}, Sub() w.btnExtractOpen.PerformClick())
                   Assert.Equal({"Timed Text"}, seen)
                   ' The AVI and the subtitled MP4 give five rows together, and row 0 is the AVI's
                   ' video, whose command uses -aviraw.
                   Assert.Equal(5, w.lstvExtract.Items.Count)
                   Assert.Equal(" -aviraw video """ & Media.Avi & """", CStr(w.lstExtractCL.Items(0)))
                   ' Rows 1 and 4 are the ones that come out as movie_audio.mp3 and
                   ' subbed_track3.srt, as checked after Ui.Run.
                   w.lstvExtract.Items(1).Checked = True
                   w.lstvExtract.Items(4).Checked = True
                   Assert.Empty(Ui.Answering({}, Sub() w.btnExtract.PerformClick()))
               End Sub)
        Assert.Equal({"mp3"}, Media.Probe(Path.Combine(Media.Folder, "movie_audio.mp3"), "stream=codec_name"))
        ' The subtitle muxed into subbed.mp4 reads Hello, so the extracted SRT must carry it.
        Assert.Contains("Hello", File.ReadAllText(Path.Combine(Media.Folder, "subbed_track3.srt")))
    End Sub
End Class
