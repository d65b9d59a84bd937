''' <summary>
''' Drives the job queue window end to end. Jobs come from the main window's mux and join tabs or
''' from a saved job list, and are then started, paused, aborted, removed or cleared. Rows reads
''' what the list view shows, and JobLines joins the hidden per-job lists in a saved line's field
''' order, so comparing both proves the lists stay in step. QueuePipeJob queues a join that blocks
''' reading an unwritten FIFO so a job can be caught mid-run, and ReleasePipe later unblocks that
''' reader. Every test clears the shared queue form at its start and end.
''' </summary>
Public Class QueueTests
    Private Shared Function Rows(ByVal q As frmQueue) As String()
        ' Only the item text and its first two subitems are read, so the broken job in the first
        ' test reads as "混流|x.mp4|就绪" and the command line is never seen here.
        Return q.lstQueue.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "|" & i.SubItems(1).Text & "|" & i.SubItems(2).Text).ToArray()
    End Function

    ''' <summary>The five lists of a job, joined by index as a saved job list writes them.</summary>
    Private Shared Function JobLines(ByVal q As frmQueue) As String()
        ' Index i takes the same job from each list, so a remove that shifts one list but not
        ' another shows up as a mismatch; each result has the form of a .mgl line, so it compares
        ' directly with the jobs array or File.ReadAllLines.
        Return Enumerable.Range(0, q.lstStatus.Items.Count).Select(Function(i) CStr(q.lstJobType.Items(i) & "|" & q.lstCommandLine.Items(i) & "|" & q.lstOutputfile.Items(i) & "|" & q.lstStatus.Items(i))).ToArray()
    End Function

    <Fact>
    Public Sub QueuedJobsRunAndAreMarkedCompleteOrError()
        Dim sMuxed As String = Path.Combine(Media.Folder, "queued-mux.mp4")
        Dim sJoined As String = Path.Combine(Media.Folder, "queued-join.mp4")
        ' The third job adds an input that does not exist, so it must end in error while the two
        ' real jobs complete.
        Dim sList As String = Media.Text("broken.mgl", "混流| -add """ & Path.Combine(Media.Folder, "missing.mp4") & """ -new ""x.mp4""|x.mp4|就绪" & vbCrLf)
        Ui.Run(Sub()
                   Dim w As frmMain = Ui.Main
                   Dim q As frmQueue = Ui.Queue
                   q.Show()
                   q.btnClear.PerformClick()
                   w.tabMain.SelectedTab = w.tabpMux
                   w.btnClear.PerformClick()
                   Ui.Drop(w.lstvMux, Media.Video)
                   Ui.Drop(w.lstvMux, Media.Audio)
                   Ui.Answering({sMuxed}, Sub() w.btnOutput.PerformClick())
                   w.btnAddToQueue.PerformClick()
                   ' Adding a mux job to the queue empties the mux list.
                   Assert.Empty(w.lstvMux.Items)
                   w.tabMain.SelectedTab = w.tabpJoin
                   w.btnJoinClear.PerformClick()
                   Ui.Drop(w.lstvJoin, Media.Clip, Media.Clip2)
                   Ui.Answering({sJoined}, Sub() w.btnJoinSave.PerformClick())
                   w.btnJoinQueue.PerformClick()
                   Ui.Answering({sList}, Sub() q.btnOpen.PerformClick())
                   ' Opening a list appends its jobs after the two already queued rather than
                   ' replacing them.
                   Assert.Equal({"混流|" & sMuxed & "|就绪", "合并|" & sJoined & "|就绪", "混流|x.mp4|就绪"}, Rows(q))
                   ' An empty result means Start opened no message box or file dialog, even with a
                   ' failing job; the statuses checked next show the click returns only after all
                   ' three jobs ran.
                   Assert.Empty(Ui.Answering({}, Sub() q.btnStart.PerformClick()))
                   Assert.Equal({"混流|" & sMuxed & "|Complete", "合并|" & sJoined & "|Complete", "混流|x.mp4|错误"}, Rows(q))
                   Assert.Equal({"Complete", "Complete", "错误"}, q.lstStatus.Items.Cast(Of String).ToArray())
                   q.btnClear.PerformClick()
               End Sub)
        ' The muxed file must hold exactly one video then one audio stream, as read by ffprobe
        ' after the UI part returns.
        Assert.Equal({"video", "audio"}, Media.Probe(sMuxed, "stream=codec_type"))
        Assert.InRange(Val(Media.Probe(sJoined, "format=duration")(0)), 3.8, 4.3)
    End Sub

    <Fact>
    Public Sub SavedJobListOpensAgainAndRemoveAndClearKeepTheListsInStep()
        ' Each line is type|command line|output|status, the layout JobLines rebuilds.
        Dim jobs() As String = {"混流| -add ""a.mp4"" -new ""a-out.mp4""|a-out.mp4|就绪", "合并| -cat ""b.mp4"" -new ""b-out.mp4""|b-out.mp4|就绪", "混流| -add ""c.mp4"" -new ""c-out.mp4""|c-out.mp4|就绪"}
        Dim sList As String = Media.Text("jobs.mgl", String.Join(vbCrLf, jobs) & vbCrLf)
        Dim sSaved As String = Path.Combine(Media.Folder, "saved.mgl")
        Ui.Run(Sub()
                   Dim q As frmQueue = Ui.Queue
                   q.Show()
                   q.btnClear.PerformClick()
                   ' Saving an empty queue only shows a message; an opened save dialog would have
                   ' added a "file dialog:" entry to the result.
                   Assert.Equal({"没有可保存的."}, Ui.Answering({DialogResult.OK}, Sub() q.btnSave.PerformClick()))
                   Ui.Answering({sList}, Sub() q.btnOpen.PerformClick())
                   Assert.Equal(jobs, JobLines(q))
                   q.lstQueue.Items(1).Selected = True
                   ' Removing the selected middle row must remove the same index from every hidden
                   ' list, as the next two checks show.
                   q.btnRemove.PerformClick()
                   Assert.Equal({jobs(0), jobs(2)}, JobLines(q))
                   Assert.Equal({"混流|a-out.mp4|就绪", "混流|c-out.mp4|就绪"}, Rows(q))
                   Ui.Answering({sSaved}, Sub() q.btnSave.PerformClick())
                   ' The saved file holds exactly the two remaining jobs, in order.
                   Assert.Equal({jobs(0), jobs(2)}, File.ReadAllLines(sSaved))
                   q.btnClear.PerformClick()
                   Assert.Empty(JobLines(q))
                   Assert.Empty(q.lstQueue.Items)
                   Ui.Answering({sSaved}, Sub() q.btnOpen.PerformClick())
                   ' Reopening the saved file after Clear gives the same two jobs back, so save
                   ' and open round-trip.
                   Assert.Equal({jobs(0), jobs(2)}, JobLines(q))
                   q.btnClear.PerformClick()
               End Sub)
    End Sub

    ''' <summary>
    ''' Opens in the queue a job reading a named pipe that nobody writes, so it runs until aborted.
    ''' Returns the pipe, for ReleasePipe.
    ''' </summary>
    Friend Shared Function QueuePipeJob(ByVal q As frmQueue, ByVal sName As String) As String
        Dim sPipe As String = Path.Combine(Media.Folder, sName & ".mp4")
        ' mkfifo makes a named pipe; a reader opening it blocks until some writer opens it.
        Media.Tool("mkfifo", """" & sPipe & """")
        Dim sList As String = Media.Text(sName & ".mgl", "合并| -cat """ & sPipe & """ -new """ & sName & "-out.mp4""|" & sName & "-out.mp4|就绪" & vbCrLf)
        q.Show()
        ' Clearing first makes the pipe job row 0, which callers read and select by index.
        q.btnClear.PerformClick()
        Ui.Answering({sList}, Sub() q.btnOpen.PerformClick())
        Return sPipe
    End Function

    ''' <summary>Lets the orphaned ffmpeg, still waiting on the pipe, read its end.</summary>
    Friend Shared Sub ReleasePipe(ByVal sPipe As String)
        ' The open runs on a task because opening a FIFO for writing itself waits for a reader;
        ' disposing at once closes it, so the reader sees end of input.
        Threading.Tasks.Task.Run(Sub() File.OpenWrite(sPipe).Dispose())
    End Sub

    <Fact>
    Public Sub PauseHoldsTheQueueAfterTheRunningJobUntilStartIsPressed()
        Dim sJoined As String = Path.Combine(Media.Folder, "after-pause.mp4")
        ' Stays Nothing if the watch timer never reaches the point of reading the second row.
        Dim sHeld As String = Nothing
        Ui.Run(Sub()
                   Dim q As frmQueue = Ui.Queue
                   Dim sPipe As String = QueuePipeJob(q, "paused")
                   ' The second job joins two real clips and must wait behind the paused queue.
                   Ui.Answering({Media.Text("after-pause.mgl", "合并| -cat """ & Media.Clip & """ -cat """ & Media.Clip2 & """ -new """ & sJoined & """|" & sJoined & "|就绪" & vbCrLf)}, Sub() q.btnOpen.PerformClick())
                   ' Date.MaxValue marks that row 0 has not yet been seen leaving the processing
                   ' state.
                   Dim dEnded As Date = Date.MaxValue
                   Dim watch As New System.Windows.Forms.Timer With {.Interval = 200}
                   AddHandler watch.Tick, Sub()
                                              If q.lstQueue.Items(0).SubItems(2).Text = "正在处理" Then Return
                                              If dEnded = Date.MaxValue Then dEnded = Now
                                              ' After row 0 ends, two more seconds pass so a queue
                                              ' that wrongly moved on would have changed row 1 by
                                              ' now.
                                              If Now < dEnded.AddSeconds(2) Then Return
                                              watch.Stop()
                                              sHeld = q.lstQueue.Items(1).SubItems(2).Text
                                              ' If row 1 already left "就绪", the queue did not
                                              ' hold; the assertion after Start then fails.
                                              If sHeld <> "就绪" Then Return
                                              ' The ended job is removed before Start goes on.
                                              q.lstQueue.Items(0).Selected = True
                                              q.btnRemove.PerformClick()
                                              q.btnStart.PerformClick()
                                          End Sub
                   ' At 1.5 s, while the pipe job is blocked, Pause is pressed, the pipe is
                   ' released so that job ends by itself, and only then does watching begin.
                   Dim pause As New System.Windows.Forms.Timer With {.Interval = 1500}
                   AddHandler pause.Tick, Sub()
                                              pause.Stop()
                                              q.btnPause.PerformClick()
                                              ReleasePipe(sPipe)
                                              watch.Start()
                                          End Sub
                   pause.Start()
                   ' Both timers tick while this Start click runs; it returns once the queue
                   ' stops, after the second Start ran the held job.
                   Ui.Answering({}, Sub() q.btnStart.PerformClick())
                   Assert.Equal("就绪", sHeld)
                   ' Only the joined job remains, since the ended pipe job was removed before the
                   ' second Start.
                   Assert.Equal({"合并|" & sJoined & "|Complete"}, Rows(q))
                   q.btnClear.PerformClick()
               End Sub)
        Assert.InRange(Val(Media.Probe(sJoined, "format=duration")(0)), 3.8, 4.3)
    End Sub

    <Fact>
    Public Sub AbortStopsTheRunningJob()
        Dim sPipe As String = Nothing
        Ui.Run(Sub()
                   Dim q As frmQueue = Ui.Queue
                   sPipe = QueuePipeJob(q, "pipe")
                   Dim abort As New System.Windows.Forms.Timer With {.Interval = 1500}
                   AddHandler abort.Tick, Sub()
                                              abort.Stop()
                                              Assert.Equal("正在处理", q.lstQueue.Items(0).SubItems(2).Text)
                                              ' The running job's row stays while it runs.
                                              q.lstQueue.Items(0).Selected = True
                                              q.btnRemove.PerformClick()
                                              q.btnClear.PerformClick()
                                              ' Abort comes last, after Remove and Clear left the
                                              ' running row in place, and marks it "已中止".
                                              q.btnAbort.PerformClick()
                                          End Sub
                   abort.Start()
                   Ui.Answering({}, Sub() q.btnStart.PerformClick())
                   Assert.Equal("已中止", q.lstQueue.Items(0).SubItems(2).Text)
                   ' After the abort, the shell module no longer reports a running process.
                   Assert.False(modShellAndWait.Shelled)
                   q.btnClear.PerformClick()
               End Sub)
        ' The blocked reader is released only after the UI part, so it cannot end the job before
        ' Abort does.
        ReleasePipe(sPipe)
        ' The log entry ends at the abort, about 1.5 s after its start.
        Dim entry As Match = Regex.Matches(Media.LogText("mymp4box_gui.log"), "开始: (.+?), 结束: (.+?), 差异: (.+?), 状态: 已中止").Cast(Of Match).Last()
        ' Both the computed end-minus-start and the logged difference must fall between 1 and 20
        ' seconds: the 1.5 s abort timer gives about 1.5 s, and 20 s leaves room for a slow
        ' machine.
        Assert.InRange(CDate(entry.Groups(2).Value) - CDate(entry.Groups(1).Value), TimeSpan.FromSeconds(1), TimeSpan.FromSeconds(20))
        Assert.InRange(TimeSpan.Parse(entry.Groups(3).Value), TimeSpan.FromSeconds(1), TimeSpan.FromSeconds(20))
    End Sub
End Class
