''' <summary>
''' Checks the logging around runs. A join appends a finished entry with its command to the
''' program's log, and the tool's Saved line to the tool log, and the clear-logs menu empties both
''' once the user confirms. The second test calls ShellAndWait directly with a shell command, to
''' show that every line of output reaches sMp4boxLog.
''' </summary>
Public Class LogTests
    <Fact>
    Public Sub EachRunAppendsToBothLogsAndClearEmptiesThem()
        Ui.Run(Sub()
                   Dim w As frmMain = Ui.Main
                   w.tabMain.SelectedTab = w.tabpJoin
                   w.btnJoinClear.PerformClick()
                   Ui.Drop(w.lstvJoin, Media.Clip, Media.Clip2)
                   Ui.Answering({Path.Combine(Media.Folder, "logged-join.mp4")}, Sub() w.btnJoinSave.PerformClick())
                   ' Both logs are read before the join, so only the text it appends is searched.
                   Dim sGui As String = Media.LogText("mymp4box_gui.log")
                   Dim sMP4Box As String = Media.LogText("mp4box_log.log")
                   Assert.Empty(Ui.Answering({}, Sub() w.btnJoin.PerformClick()))
                   Dim sGuiAdded As String = Media.LogText("mymp4box_gui.log").Substring(sGui.Length)
                   Assert.Contains("状态: 完成", sGuiAdded)
                   Assert.Contains(" -cat """ & Media.Clip2 & """", sGuiAdded)
                   Assert.Contains("Saved " & Path.Combine(Media.Folder, "logged-join.mp4"), Media.LogText("mp4box_log.log").Substring(sMP4Box.Length))

                   ' Yes confirms the clear, then OK closes the success message.
                   Assert.Equal({"真的清除日志文件?", "日志清除成功."}, Ui.Answering({DialogResult.Yes, DialogResult.OK}, Sub() w.mnuClearLogFiles.PerformClick()))
                   Assert.Equal("", Media.LogText("mymp4box_gui.log"))
                   Assert.Equal("", Media.LogText("mp4box_log.log"))
               End Sub)
    End Sub

    ''' <summary>A tool that writes its lines and ends at once: every line reaches the log, and no box is shown.</summary>
    <Fact>
    Public Sub RunnerKeepsEveryLineOfAToolThatHasEnded()
        Ui.Run(Sub()
                   Dim run As New modShellAndWait.udtShellAndWait With {.sCommand = "/bin/sh", .sArguments = "-c ""seq 1 200"""}
                   Assert.Empty(Ui.Answering({}, Sub() modShellAndWait.ShellAndWait(run)))
                   ' sMp4boxLog must hold the numbers 1 to 200 in order once blank lines from the
                   ' split are dropped.
                   Assert.Equal(Enumerable.Range(1, 200).Select(Function(i) CStr(i)).ToArray(), modShellAndWait.sMp4boxLog.Split({vbNewLine}, StringSplitOptions.RemoveEmptyEntries))
               End Sub)
    End Sub
End Class
