Imports System.Threading
Imports My_MP4Box_GUI.MediaInfolib

Public Class StartTests
    ''' <summary>The program's own start: MyApplication makes frmMain its main window; File > Exit ends it.</summary>
    <Fact>
    Public Sub ProgramOpensTheMainWindowWithSettingsAndExitEndsIt()
        Dim app As My_MP4Box_GUI.My.MyApplication = Nothing
        Dim program As New Thread(Sub()
                                      app = My_MP4Box_GUI.My.MyProject.Application
                                      app.Run(New String() {})
                                  End Sub)
        program.SetApartmentState(ApartmentState.STA)
        program.Start()
        Assert.True(SpinWait.SpinUntil(Function() app IsNot Nothing AndAlso app.ApplicationContext IsNot Nothing AndAlso app.ApplicationContext.MainForm IsNot Nothing AndAlso app.ApplicationContext.MainForm.IsHandleCreated, 30000))
        Dim window As frmMain = app.ApplicationContext.MainForm
        Dim sStatus As String = Nothing
        Assert.True(SpinWait.SpinUntil(Function()
                                           sStatus = window.Invoke(Function() window.sStatusLabel.Text)
                                           Return sStatus = "欢迎使用 My MP4Box GUI..."
                                       End Function, 10000), sStatus)
        window.Invoke(Sub()
                          Assert.Equal(7, window.combFPS.Items.Count)
                          Assert.Equal("无更改", window.combFPS.Text)
                          ' The saved priority (Normal by default) is the one checked.
                          Assert.True(window.mnuNormal.Checked)
                          Assert.False(window.mnuHigh.Checked)
                          Assert.Equal({"混流", "合并", "分割", "分离"}, window.tabMain.TabPages.Cast(Of TabPage).Select(Function(p) p.Text).ToArray())
                          Assert.StartsWith("My MP4Box GUI ", window.Text)
                      End Sub)
        ' Under Mono a close during the welcome texts' waits loses the loop's quit message, so the
        ' user's Exit comes once the status bar reads ready.
        Assert.True(SpinWait.SpinUntil(Function() window.Invoke(Function() window.sStatusLabel.Text) = "就绪...", 10000))
        window.Invoke(Sub() window.mnuExit.PerformClick())
        Assert.True(program.Join(30000), "the program did not end")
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
