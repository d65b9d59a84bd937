''' <summary>
''' Exercises the Join tab: clips are added through the open dialog or by dropping, the output is
''' chosen in the save dialog, and the join either runs or goes to the queue window. The first test
''' probes the output after Ui.Run has returned. The second checks the resolution prompt, the Down
''' button and the queued command line, and it clears and hides the queue at the end so no entry is
''' left for other tests.
''' </summary>
Public Class JoinTests
    <Fact>
    Public Sub JoinMakesOneFileAsLongAsBothClips()
        Dim sOut As String = Path.Combine(Media.Folder, "joined.mp4")
        Ui.Run(Sub()
                   Dim w As frmMain = Ui.Main
                   w.tabMain.SelectedTab = w.tabpJoin
                   w.btnJoinClear.PerformClick()
                   ' The two paths go to a multi-select open dialog as one pipe-separated answer;
                   ' no message is expected.
                   Assert.Empty(Ui.Answering({Media.Clip & "|" & Media.Clip2}, Sub() w.btnJoinAdd.PerformClick()))
                   Assert.Equal(2, w.lstvJoin.Items.Count)
                   ' lstJoinFile holds the full paths, in the same order as the visible list.
                   Assert.Equal({Media.Clip, Media.Clip2}, w.lstJoinFile.Items.Cast(Of String).ToArray())
                   Assert.Empty(Ui.Answering({sOut}, Sub() w.btnJoinSave.PerformClick()))
                   Assert.Empty(Ui.Answering({}, Sub() w.btnJoin.PerformClick()))
               End Sub)
        ' Each clip lasts 2 seconds, so the join should be about 4 seconds long.
        Assert.InRange(Val(Media.Probe(sOut, "format=duration")(0)), 3.8, 4.3)
    End Sub

    <Fact>
    Public Sub JoinChecksResolutionAndReordersAndQueues()
        Ui.Run(Sub()
                   Dim w As frmMain = Ui.Main
                   w.tabMain.SelectedTab = w.tabpJoin
                   w.btnJoinClear.PerformClick()
                   ' A clip of another resolution, even one picked or dropped with the first, is
                   ' added only when the user agrees.
                   Dim sQuestion As String = "分辨率不匹配, 可能会发生错误." & vbCrLf & vbCrLf & "继续添加?"
                   ' Answering No leaves out only the clip of the other resolution, so the first
                   ' clip stays.
                   Assert.Equal({sQuestion}, Ui.Answering({Media.Clip & "|" & Media.WideClip, DialogResult.No}, Sub() w.btnJoinAdd.PerformClick()))
                   Assert.Equal(1, w.lstJoinFile.Items.Count)
                   w.btnJoinClear.PerformClick()
                   Assert.Equal({sQuestion}, Ui.Answering({DialogResult.Yes}, Sub() Ui.Drop(w.lstvJoin, Media.Clip, Media.WideClip)))
                   ' lstJoinResolution keeps one size per clip, in list order: the 160x120 clip
                   ' first, then the 320x240 one.
                   Assert.Equal({"160 x 120 pixels", "320 x 240 pixels"}, w.lstJoinResolution.Items.Cast(Of String).ToArray())
                   ' Down moves the selected clip in the visible list and in the file list alike.
                   w.lstvJoin.Items(0).Selected = True
                   w.btnJoinDown.PerformClick()
                   Assert.Equal({Media.WideClip, Media.Clip}, w.lstJoinFile.Items.Cast(Of String).ToArray())
                   ' Pressed again, the moved clip is already last.
                   w.btnJoinDown.PerformClick()
                   Assert.Equal({Media.WideClip, Media.Clip}, w.lstJoinFile.Items.Cast(Of String).ToArray())
                   Assert.Equal("wide.mp4", w.lstvJoin.Items(0).Text)
                   Ui.Queue.Show()
                   Ui.Queue.btnClear.PerformClick()
                   ' Queueing puts the join in the queue, with its -cat order following the
                   ' reordered list, and empties the join list.
                   w.btnJoinQueue.PerformClick()
                   Assert.Equal("合并", Ui.Queue.lstQueue.Items(0).Text)
                   Assert.Contains("-cat """ & Media.WideClip & """ -cat """ & Media.Clip & """", CStr(Ui.Queue.lstCommandLine.Items(0)))
                   Assert.Empty(w.lstvJoin.Items)
                   Ui.Queue.btnClear.PerformClick()
                   Ui.Queue.Hide()
               End Sub)
    End Sub
End Class
