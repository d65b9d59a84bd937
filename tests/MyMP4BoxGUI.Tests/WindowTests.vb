Imports System.Reflection

''' <summary>
''' Covers the main window's window menus and the tray icon, plus exiting while a job or split runs.
''' Exiting is checked against the question it asks and the program's loop ending.
''' </summary>
Public Class WindowTests
    <Fact>
    Public Sub WindowOptionsActOnBothWindowsAndTheTrayBringsThemBack()
        Ui.Run(Sub()
                   Dim w As frmMain = Ui.Main
                   Dim q As frmQueue = Ui.Queue
                   ' Always on top applies to both windows, and a second click turns it off on
                   ' both.
                   w.mnuAOT.PerformClick()
                   Assert.True(w.TopMost And q.TopMost)
                   w.mnuAOT.PerformClick()
                   Assert.False(w.TopMost Or q.TopMost)

                   w.mnuQueue.PerformClick()
                   Assert.True(q.Visible)
                   w.mnuQueue.PerformClick()
                   Assert.False(q.Visible)

                   ' The hide option starts from whatever state earlier tests left, and the shell
                   ' module's flag follows the menu check each way.
                   Dim bChecked As Boolean = w.mnuHideMP4.Checked
                   w.mnuHideMP4.PerformClick()
                   Assert.Equal(Not bChecked, w.mnuHideMP4.Checked)
                   Assert.Equal(w.mnuHideMP4.Checked, modShellAndWait.bolHideMP4Box)
                   w.mnuHideMP4.PerformClick()
                   Assert.Equal(bChecked, modShellAndWait.bolHideMP4Box)

                   ' Normal comes last, so the priority ends at its default; each click must leave
                   ' only that item checked.
                   Dim levels() As ToolStripMenuItem = {w.mnuRealtime, w.mnuHigh, w.mnuAboveN, w.mnuBelowN, w.mnuIdle, w.mnuNormal}
                   For Each level As ToolStripMenuItem In levels
                       level.PerformClick()
                       Assert.Equal({level}, levels.Where(Function(l) l.Checked).ToArray())
                   Next
                   Assert.Equal(ProcessPriorityClass.Normal, modShellAndWait.ThreadPriority)

                   ' The queue is shown first so that hiding to the tray and restoring can be
                   ' checked on both windows.
                   w.mnuQueue.PerformClick()
                   w.mnuMinimizeTray.PerformClick()
                   Assert.False(w.Visible Or q.Visible)
                   ' The notify icon's mouse-down handler is invoked by reflection; a left press
                   ' brings both windows back.
                   GetType(NotifyIcon).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(w.NotifyIcon1, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
                   Assert.True(w.Visible And q.Visible)
                   w.mnuMinimizeTray.PerformClick()
                   ' The tray menu's Show item restores both windows the same way.
                   w.ShowToolStripMenuItem.PerformClick()
                   Assert.True(w.Visible And q.Visible)
                   w.mnuQueue.PerformClick()

                   ' The tray menu's Exit closes the program.
                   w.ExitToolStripMenuItem.PerformClick()
                   Assert.True(w.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Public Sub ExitAsksWhileAJobRunsAtTheChosenPriorityAndClosesTheProgramOtherwise()
        Dim sPipe As String = Nothing
        Ui.Run(Sub()
                   Dim w As frmMain = Ui.Main
                   Dim q As frmQueue = Ui.Queue
                   sPipe = QueueTests.QueuePipeJob(q, "exit-pipe")
                   ' High is chosen before Start so the launched process gets that priority.
                   w.mnuHigh.PerformClick()
                   Dim priority As ProcessPriorityClass
                   Dim bStillOpen As Boolean
                   Dim running As New System.Windows.Forms.Timer With {.Interval = 1500}
                   AddHandler running.Tick, Sub()
                                                running.Stop()
                                                ' Read while the pipe job is still blocked, so the
                                                ' process is certain to be running.
                                                priority = modShellAndWait.mtShellAndWait.tProcess.pProcess.PriorityClass
                                                ' Exiting while a job runs asks first; answering No
                                                ' keeps the window, and Abort then ends the job.
                                                w.mnuExit.PerformClick()
                                                bStillOpen = Not w.IsDisposed
                                                q.btnAbort.PerformClick()
                                            End Sub
                   running.Start()
                   Assert.Equal({"中止输出并关闭应用程序?"}, Ui.Answering({DialogResult.No}, Sub() q.btnStart.PerformClick()))
                   Assert.True(bStillOpen)
                   Assert.Equal(ProcessPriorityClass.High, priority)
                   Assert.Equal("已中止", q.lstQueue.Items(0).SubItems(2).Text)
                   q.btnClear.PerformClick()
                   w.mnuNormal.PerformClick()

                   ' With nothing running, Exit asks nothing and disposes the window.
                   Assert.Empty(Ui.Answering({}, Sub() w.mnuExit.PerformClick()))
                   Assert.True(w.IsDisposed)
               End Sub)
        ' ProgramEnds is counted on the UI thread when the program's loop ends, so this waits up
        ' to 10 s for it.
        Assert.True(Threading.SpinWait.SpinUntil(Function() Ui.ProgramEnds > 0, 10000))
        QueueTests.ReleasePipe(sPipe)
    End Sub

    <Fact>
    Public Sub ExitWhileASplitRunsEndsTheProgramAndSavesItsSettings()
        ' The count before this test, so the wait below sees this exit's own end.
        Dim iEnds As Integer = Ui.ProgramEnds
        Ui.Run(Sub()
                   Dim w As frmMain = Ui.Main
                   w.tabMain.SelectedTab = w.tabpSplit
                   Ui.Drop(w.txtSplitOpen, Media.LongClip)
                   w.radioSize.Checked = True
                   w.numSize.Value = 1
                   ' The time value is changed only so the restart can prove that settings were
                   ' saved.
                   w.numTime.Value = 33
                   Dim closer As New System.Windows.Forms.Timer With {.Interval = 20}
                   AddHandler closer.Tick, Sub()
                                               ' Exit is pressed only once the split's process has
                                               ' started.
                                               If Not modShellAndWait.Shelled Then Return
                                               closer.Stop()
                                               w.mnuExit.PerformClick()
                                           End Sub
                   closer.Start()
                   ' Answering Yes to the question aborts the split and closes the program.
                   Assert.Contains("中止输出并关闭应用程序?", Ui.Answering({DialogResult.Yes}, Sub() w.btnSplit.PerformClick()))
                   Assert.True(w.IsDisposed)
               End Sub)
        Assert.True(Threading.SpinWait.SpinUntil(Function() Ui.ProgramEnds > iEnds, 10000))
        Ui.Run(Sub()
                   My_MP4Box_GUI.My.MySettings.Default.Reload()
                   ' After the restart, a split time of 33 shows that exiting during a split still
                   ' saved the settings.
                   Assert.Equal(33, My_MP4Box_GUI.My.MySettings.Default.SplitTime)
               End Sub)
    End Sub
End Class
