''' <summary>
''' Drives the Mux tab: tracks go in by the Add dialog or by dropping, per-track settings are
''' changed through the list's controls, and ffprobe checks the muxed file's streams and tags after
''' Ui.Run returns. Another test feeds an upper-case, dotted VobSub index file and expects its .sub
''' to be copied to the temp folder. A third checks the refusals for an empty list and for audio
''' added before any video.
''' </summary>
Public Class MuxTests
    ''' <summary>Video by the Add dialog, audio and subtitles dropped; delay, language and title set in the list.</summary>
    <Fact>
    Public Sub MuxMakesOneFileOfTheTracksWithTheirDelayLanguageAndTitle()
        Dim sOut As String = Path.Combine(Media.Folder, "muxed.mp4")
        Ui.Run(Sub()
                   Dim w As frmMain = Ui.Main
                   w.tabMain.SelectedTab = w.tabpMux
                   w.btnClear.PerformClick()
                   Assert.Empty(Ui.Answering({Media.Video}, Sub() w.btnAdd.PerformClick()))
                   Ui.Drop(w.lstvMux, Media.Audio, Media.Subtitles)
                   Assert.Equal(3, w.lstvMux.Items.Count)
                   Assert.Equal({"video.mp4", "audio.m4a", "subtitles.srt"}, w.lstvMux.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
                   ' The delay scrollbar acts on the selected row, so 500 lands in lstDelay for
                   ' row 1 only.
                   w.lstvMux.Items(1).Selected = True
                   w.scrollbDelay.Value = 500
                   w.lstvMux.Items(2).Selected = True
                   ' Rows 1 and 2 are both selected when the language is chosen, and both get de.
                   w.mnuLangGER.PerformClick()
                   Assert.Equal({"de", "de"}, {CStr(w.lstLang.Items(1)), CStr(w.lstLang.Items(2))})
                   ' The title typed here is expected to come out as the audio track's handler
                   ' name, as probed below.
                   w.mnuTXTTitle.Text = "Sound"
                   Assert.Equal({"0", "500", "0"}, w.lstDelay.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray())
                   Assert.Empty(Ui.Answering({sOut}, Sub() w.btnOutput.PerformClick()))
                   Assert.Equal(sOut, w.txtOutput.Text)
                   Assert.Empty(Ui.Answering({}, Sub() w.btnMux.PerformClick()))
               End Sub)
        Assert.Equal({"video", "audio", "subtitle"}, Media.Probe(sOut, "stream=codec_type"))
        ' The second probed stream is the audio, given as start time, language and handler name. A
        ' 500 ms delay gives a start near 0.5 s, and the language comes out as the three-letter
        ' deu.
        Dim audio() As String = Media.Probe(sOut, "stream=start_time:stream_tags=language,handler_name")(1).Split(","c)
        Assert.InRange(Val(audio(0)), 0.45, 0.55)
        Assert.Contains("deu", audio)
        Assert.Contains("Sound", audio)
    End Sub

    <Fact>
    Public Sub MuxTakesADottedIndexFileThroughATempCopyWithItsSubFile()
        Ui.Run(Sub()
                   Dim w As frmMain = Ui.Main
                   w.tabMain.SelectedTab = w.tabpMux
                   w.btnClear.PerformClick()
                   Ui.Drop(w.lstvMux, Media.Video)
                   ' Picked, then dropped; the extensions are in upper case.
                   For Each bDrop As Boolean In {False, True}
                       ' A new name on each pass keeps its temp copy apart from the previous
                       ' pass's.
                       Dim sName As String = "S" & Guid.NewGuid().ToString("N") & ".EN"
                       Dim sIdx As String = Media.Text(sName & ".IDX", "# VobSub index file, v7")
                       Media.Text(sName & ".SUB", "sub data")
                       Assert.Empty(Ui.Answering({sIdx}, Sub() If bDrop Then Ui.Drop(w.lstvMux, sIdx) Else w.btnAdd.PerformClick()))
                       ' The copy's name turns every dot into an underscore and adds _IDX.sub in
                       ' the temp folder, so S<guid>.EN becomes S<guid>_EN_IDX.sub.
                       Assert.Equal("sub data", File.ReadAllText(Path.GetTempPath() & sName.Replace(".", "_") & "_IDX.sub"))
                   Next
                   ' The video plus one entry for each of the two index files makes three.
                   Assert.Equal(3, w.lstFile.Items.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub MuxRefusesAnEmptyListAndAudioBeforeVideoButTakesBothDroppedTogether()
        Ui.Run(Sub()
                   Dim w As frmMain = Ui.Main
                   w.tabMain.SelectedTab = w.tabpMux
                   w.btnClear.PerformClick()
                   Assert.Equal({"没有要混流的."}, Ui.Answering({DialogResult.OK}, Sub() w.btnMux.PerformClick()))
                   ' Audio dropped alone is refused with one message, and both lists stay empty.
                   Assert.Equal({"首先添加视频流."}, Ui.Answering({DialogResult.OK}, Sub() Ui.Drop(w.lstvMux, Media.Audio)))
                   Assert.Empty(w.lstvMux.Items)
                   Assert.Empty(w.lstFile.Items)
                   ' Dropped together with a video that comes first, the audio is accepted, and
                   ' both keep the order they were dropped in.
                   Assert.Empty(Ui.Answering({}, Sub() Ui.Drop(w.lstvMux, Media.Video, Media.Audio)))
                   Assert.Equal({Media.Video, Media.Audio}, w.lstFile.Items.Cast(Of String).ToArray())
               End Sub)
    End Sub
End Class
