Imports My_MP4Box_GUI.MediaInfolib

Public Class StartTests
    ''' <summary>The program's own start (MyApplication.Run, see Ui) opens frmMain with its saved settings.</summary>
    <Fact>
    Public Sub ProgramOpensTheMainWindowWithItsSettingsAndTheWelcomeText()
        Ui.Run(Sub()
                   Assert.Equal("欢迎使用 My MP4Box GUI...", Ui.StartStatus)
                   Dim w As frmMain = Ui.Main
                   Assert.Equal(7, w.combFPS.Items.Count)
                   Assert.Equal("无更改", w.combFPS.Text)
                   ' The saved priority (Normal by default) is the one checked.
                   Assert.True(w.mnuNormal.Checked)
                   Assert.False(w.mnuHigh.Checked)
                   Assert.Equal({"混流", "合并", "分割", "分离"}, w.tabMain.TabPages.Cast(Of TabPage).Select(Function(p) p.Text).ToArray())
                   ' A run just ended in another test puts the title back at the status timer's next tick.
                   Ui.WaitFor(Function() Not w.timeShell.Enabled, 30)
                   Assert.Equal("My MP4Box GUI 1.0.0", w.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub MediaInfoCountsStreamsAndReadsFields()
        Dim info As New MediaInfo
        info.Open(Media.Clip)
        Assert.Equal(1, info.Count_Get(StreamKind.Visual, UInteger.MaxValue))
        Assert.Equal(1, info.Count_Get(StreamKind.Audio))
        Assert.Equal(0, info.Count_Get(StreamKind.Text))
        Assert.Equal("160", info.Get_(StreamKind.Visual, 0, "Width", InfoKind.Text, InfoKind.Name))
        Assert.Equal("AVC", info.Get_(StreamKind.Visual, 0, "Format", InfoKind.Text, InfoKind.Name))
        info.Close()

        Dim missing As New MediaInfo
        missing.Open(Path.Combine(Media.Folder, "missing.mp4"))
        Assert.Equal(0, missing.Count_Get(StreamKind.Audio, UInteger.MaxValue))
        Assert.Equal("", missing.Get_(StreamKind.Visual, 0, "Width", InfoKind.Text, InfoKind.Name))
        missing.Close()
    End Sub
End Class
