''' <summary>
''' Checks the command-line mode toggled from the main menu: with it on, the Mux, Join and Split
''' buttons each open frmCommandLine, and Press records the command that dialog showed, then clicks
''' Copy or Run. One test walks all three tabs inside a single Ui.Run. Finally switches the mode
''' back off and resets the frame-rate box so later tests start from the normal settings. The joined
''' file's duration is probed only after Ui.Run has returned.
''' </summary>
Public Class CommandLineTests
    ''' <summary>Answers frmCommandLine: keeps the command it shows and presses one of its buttons.</summary>
    Friend Shared Function Press(ByVal shown As List(Of String), ByVal bRun As Boolean) As Action(Of Form)
        ' The handler casts whatever form appears, so it must be queued only where frmCommandLine
        ' is the next form shown. Each call adds one entry to shown, which is why the test reads
        ' shown(0) to shown(3) in that order.
        Return Sub(f)
                   Dim dialog As frmCommandLine = CType(f, frmCommandLine)
                   shown.Add(dialog.txtCommandLine.Text)
                   If bRun Then dialog.btnRun.PerformClick() Else dialog.btnCopy.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub CommandLineModeShowsTheCommandToCopyAndCloseOrCopyAndRun()
        Dim sJoined As String = Path.Combine(Media.Folder, "command-line-join.mp4")
        Dim shown As New List(Of String)
        Ui.Run(Sub()
                   Dim w As frmMain = Ui.Main
                   w.mnuCommandLine.PerformClick()
                   Assert.True(w.mnuCommandLine.Checked)
                   Try
                       w.tabMain.SelectedTab = w.tabpMux
                       w.btnClear.PerformClick()
                       Ui.Drop(w.lstvMux, Media.Video)
                       ' Index 4 of the frame-rate box is the one expected to put fps=25 into the
                       ' command checked below.
                       w.combFPS.SelectedIndex = 4
                       Assert.Empty(Ui.Answering({Press(shown, False)}, Sub() w.btnMux.PerformClick()))
                       Assert.Contains(" -add """ & Media.Video & ":fps=25:delay=0", shown(0))
                       Assert.Equal(shown(0), Clipboard.GetText())
                       ' Copy alone leaves the mux unrun, so no output appears; the name checked
                       ' is the video path with -muxed.mp4 appended.
                       Assert.False(File.Exists(Media.Video & "-muxed.mp4"))

                       w.tabMain.SelectedTab = w.tabpJoin
                       w.btnJoinClear.PerformClick()
                       Ui.Drop(w.lstvJoin, Media.Clip, Media.Clip2)
                       Ui.Answering({sJoined}, Sub() w.btnJoinSave.PerformClick())
                       Assert.Empty(Ui.Answering({Press(shown, True)}, Sub() w.btnJoin.PerformClick()))
                       Assert.Contains(" -cat """ & Media.Clip & """ -cat """ & Media.Clip2 & """", shown(1))
                       ' Run starts the join in the background, so the test waits for the file to
                       ' exist and for both BackgroundWorker1 and timeShell2 to stop before it
                       ' moves to the next tab.
                       Assert.True(Ui.WaitFor(Function() File.Exists(sJoined) AndAlso Not w.BackgroundWorker1.IsBusy AndAlso Not w.timeShell2.Enabled))

                       w.tabMain.SelectedTab = w.tabpSplit
                       Ui.Drop(w.txtSplitOpen, Media.LongClip)
                       w.radioSize.Checked = True
                       ' A size of 1 is expected to appear as -splits 1024 in the command.
                       w.numSize.Value = 1
                       Assert.Empty(Ui.Answering({Press(shown, False)}, Sub() w.btnSplit.PerformClick()))
                       Assert.Equal(" -splits 1024 """ & Media.LongClip & """", shown(2))
                       ' A second split shows its own command only.
                       Ui.Answering({Press(shown, False)}, Sub() w.btnSplit.PerformClick())
                       Assert.Equal(shown(2), shown(3))
                   Finally
                       ' A second click toggles command-line mode off again, even when an assert
                       ' above has failed.
                       w.mnuCommandLine.PerformClick()
                       w.combFPS.SelectedIndex = 0
                   End Try
               End Sub)
        ' Each clip lasts 2 seconds, so the join should be about 4 seconds long, with some slack
        ' either side.
        Assert.InRange(Val(Media.Probe(sJoined, "format=duration")(0)), 3.8, 4.3)
    End Sub
End Class
