' Runs the mux tab and the menus of the main window. Tracks are held in parallel lists for files,
' frame rates, delays, languages and titles, and the list view rows share their indices.
' CompileMux and SetAdvOptions build the shared CommandLine string. That string is then shown, run
' through mtShellAndWait on a background worker while this thread pumps messages, or added as a
' job to the queue window. Settings are read into controls at load and written back on close when
' saving is checked. Closing also stops any shelled process and disposes the helper windows.
Option Explicit On
Imports System.IO
Imports System.Diagnostics
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub btnClear_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) _
                               Handles btnClear.Click
        ' Every parallel list is cleared in the same step so their indices stay aligned with the
        ' list view rows.
        lstvMux.Items.Clear()
        lstFile.Items.Clear()
        lstFPS.Items.Clear()
        lstDelay.Items.Clear()
        lstLang.Items.Clear()
        lstTitle.Items.Clear()
        ' The list view is already empty here, so the ValueChanged this raises finds no selected
        ' row and stores no delay.
        scrollbDelay.Value = 0
        sPAR = String.Empty
        mnuTXTTitle.Text = String.Empty
        lblDelay.Text = "延迟选择轨道 " & scrollbDelay.Value & "毫秒"
        AudioDelay(0) = scrollbDelay.Value
        combFPS.SelectedIndex = 0
        ' The output path is held both in SaveDLG.FileName and in txtOutput, so both are emptied.
        SaveDLG.FileName = String.Empty
        txtOutput.Text = String.Empty
    End Sub
    Private Sub btnOutput_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles btnOutput.Click
        ' FilterIndex is 1-based, so the first entry (.mp4) is the default. If the dialog is
        ' cancelled, the earlier txtOutput text stays.
        SaveDLG.Title = "输出到..."
        SaveDLG.FileName = String.Empty
        SaveDLG.Filter = "MP4 (*.mp4)|*.mp4|3GP (*.3gp)|*.3gp|3G2 (*.3g2)|*.3g2"
        SaveDLG.FilterIndex = 1
        SaveDLG.RestoreDirectory = False
        If SaveDLG.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                ' Only the chosen path is stored. The dialog itself creates no file.
                txtOutput.Text = SaveDLG.FileName
            Catch ex As Exception '捕获所有异常
                MessageBox.Show("无法打开文件进行写入. 原始错误: " & ex.Message, _
                                Application.ProductName & " " & Application.ProductVersion, _
                                MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                MessageBoxDefaultButton.Button1)
            Finally

            End Try
        End If
    End Sub
    Private Sub btnMux_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) _
                             Handles btnMux.Click
        Dim iCount As Integer
        ' One track is enough to run a mux here. Unlike the queue path, a single track gets no
        ' confirmation.
        iCount = lstFile.Items.Count
        If iCount >= 1 Then
            ' CompileMux fills the shared CommandLine field, which the branches below either
            ' display or execute.
            Call CompileMux()
            If mnuCommandLine.Checked = True Then
                ' In command-line mode the text is only shown in a modal window and nothing runs.
                ' CommandLine is left as built, because it is cleared only after a run below.
                frmCommandLine.txtCommandLine.Text = CommandLine
                frmCommandLine.ShowDialog(Me)
            Else
                ' The executable path is wrapped in quotes so a startup folder containing spaces
                ' stays a single command token. The log paths come from SetupForm.
                With mtShellAndWait
                    .bNoTerminate = False
                    .sLogFile = msLogFile
                    .sMP4BoxLogFile = msMP4boxLog
                    .sCommand = (Chr(34) & AppPath & "tools\MP4Box.exe" & Chr(34))
                    .sArguments = CommandLine
                End With
                ' The timer is switched on before the worker starts, so it is already running for
                ' the whole job.
                timeShell.Enabled = True
                BackgroundWorker1.RunWorkerAsync()
                ' The handler does not return until the worker finishes. DoEvents keeps the window
                ' responsive, but other handlers, including closing the form, can run inside this
                ' loop.
                Do While BackgroundWorker1.IsBusy <> False
                    Application.DoEvents()
                Loop
                ' CommandLine is reset only once the run is over, so the next CompileMux starts
                ' from an empty string.
                CommandLine = String.Empty
            End If
        Else
            MessageBox.Show("没有要混流的.", _
                            Application.ProductName & " " & Application.ProductVersion, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information, _
                            MessageBoxDefaultButton.Button1)
        End If
    End Sub
    Private Sub scrollbDelay_ValueChanged(ByVal sender As Object, _
                                          ByVal e As System.EventArgs) _
                                          Handles scrollbDelay.ValueChanged
        ' The loop only decides whether anything happens. Each pass writes to the index of the
        ' first selected row. For example, with row 2 selected and the slider at 150, lstDelay
        ' item 2 becomes 150. With no row selected the body never runs, so moving the slider
        ' stores nothing.
        Dim lviItem As ListViewItem
        For Each lviItem In lstvMux.SelectedItems
            lstDelay.Items.Item(lstvMux.SelectedIndices.Item(0)) = scrollbDelay.Value
            lblDelay.Text = "延迟选择轨道 " & scrollbDelay.Value & "毫秒"
        Next
    End Sub
    Private Sub lstvMux_SelectedIndexChanged(ByVal sender As Object, _
                                             ByVal e As System.EventArgs) _
                                             Handles lstvMux.SelectedIndexChanged
        ' SelectedIndexChanged also fires when the selection is cleared, and then
        ' SelectedIndices.Item(0) fails. Errors like that are skipped instead of being thrown.
        On Error Resume Next
        Dim lviItem As ListViewItem
        For Each lviItem In lstvMux.SelectedItems
            ' Loading the stored delay into the slider raises ValueChanged, which writes the same
            ' value back to the same row. A stored value outside the slider range raises an error
            ' that is skipped.
            scrollbDelay.Value = lstDelay.Items.Item(lstvMux.SelectedIndices.Item(0))
        Next
        ' The PAR menu is offered only while the first row (index 0) is selected.
        If lstvMux.SelectedIndices.Item(0) = 0 Then
            mnuPAR.Visible = True
        Else
            mnuPAR.Visible = False
        End If
    End Sub
    Private Sub btnAddToQueue_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) _
                                    Handles btnAddToQueue.Click
        Dim iCount As Integer
        Dim lviQueue As ListViewItem
        Dim dlgResult As DialogResult
        ' With two or more tracks the job is queued at once, exactly one track asks for
        ' confirmation, and none shows a message.
        iCount = lstFile.Items.Count
        If iCount >= 2 Then
            ' Each job adds one entry to each of the four parallel queue lists and one list view
            ' row, so all of them keep equal length and matching indices.
            CompileMux()
            frmQueue.lstJobType.Items.Add("混流")
            frmQueue.lstCommandLine.Items.Add(CommandLine)
            ' SaveDLG.FileName is read for the output column before it is cleared below.
            frmQueue.lstOutputfile.Items.Add(SaveDLG.FileName)
            frmQueue.lstStatus.Items.Add("就绪")
            lviQueue = New ListViewItem("混流")
            lviQueue.SubItems.Add(SaveDLG.FileName)
            lviQueue.SubItems.Add("就绪")
            frmQueue.lstQueue.Items.Add(lviQueue)
            SaveDLG.FileName = String.Empty
            frmQueue.Show()
            ' The reset matches btnClear, plus CommandLine is cleared so the next job is not built
            ' on top of this one.
            lstvMux.Items.Clear()
            lstFile.Items.Clear()
            lstFPS.Items.Clear()
            lstDelay.Items.Clear()
            lstLang.Items.Clear()
            lstTitle.Items.Clear()
            sPAR = String.Empty
            mnuTXTTitle.Text = String.Empty
            scrollbDelay.Value = 0
            lblDelay.Text = "延迟选择的轨道 0 毫秒"
            AudioDelay(0) = scrollbDelay.Value
            combFPS.SelectedIndex = 0
            SaveDLG.FileName = String.Empty
            txtOutput.Text = String.Empty
            CommandLine = String.Empty
        ElseIf iCount = 1 Then
            ' The default button is Yes, so pressing Enter queues the single-track job.
            dlgResult = MessageBox.Show("混流工作只有一个流吗?", _
                                        Application.ProductName & " " & Application.ProductVersion, _
                                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                        MessageBoxDefaultButton.Button1)
            If dlgResult = Windows.Forms.DialogResult.Yes Then
                ' This branch repeats the two-track steps exactly, so a change to one branch has
                ' to be made in both.
                CompileMux()
                frmQueue.lstJobType.Items.Add("混流")
                frmQueue.lstCommandLine.Items.Add(CommandLine)
                frmQueue.lstOutputfile.Items.Add(SaveDLG.FileName)
                frmQueue.lstStatus.Items.Add("就绪")
                lviQueue = New ListViewItem("混流")
                lviQueue.SubItems.Add(SaveDLG.FileName)
                lviQueue.SubItems.Add("就绪")
                frmQueue.lstQueue.Items.Add(lviQueue)
                SaveDLG.FileName = String.Empty
                frmQueue.Show()
                lstvMux.Items.Clear()
                lstFile.Items.Clear()
                lstFPS.Items.Clear()
                lstDelay.Items.Clear()
                lstLang.Items.Clear()
                lstTitle.Items.Clear()
                sPAR = String.Empty
                mnuTXTTitle.Text = String.Empty
                scrollbDelay.Value = 0
                lblDelay.Text = "延迟选择的轨道 0 毫秒"
                AudioDelay(0) = scrollbDelay.Value
                combFPS.SelectedIndex = 0
                SaveDLG.FileName = String.Empty
                txtOutput.Text = String.Empty
                CommandLine = String.Empty
            End If
        ElseIf iCount <= 0 Then
            MessageBox.Show("没有可添加的.", _
                            Application.ProductName & " " & Application.ProductVersion, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information, _
                            MessageBoxDefaultButton.Button1)
        End If
    End Sub
    Private Sub frmMain_FormClosing(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                    Handles Me.FormClosing
        Dim dlgResult As DialogResult
        ' While Shelled is set, answering No cancels the close and leaves the running process
        ' alone.
        If Shelled = True Then
            dlgResult = MessageBox.Show("中止输出并关闭应用程序?", _
                                        Application.ProductName & " " & Application.ProductVersion, _
                                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                        MessageBoxDefaultButton.Button1)
            If dlgResult = Windows.Forms.DialogResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        Else
        End If
        ' This runs on every close that goes ahead, whether or not a process is running.
        ShellAndWaitTerminate(mtShellAndWait)
        ' SaveOnExit is set outside the Try, so an error while saving the other settings cannot
        ' skip it.
        My.Settings.SaveOnExit = mnuSaveSettings.Checked
        Try
            If mnuSaveSettings.Checked = True Then
                With My.Settings
                    .FormSize = Me.Size
                    .FormPosition = Me.Location
                    .SaveLog = mnuLogFile.Checked
                    .AlwaysOnTop = mnuAOT.Checked
                    .HintTrack = mnuHint.Checked
                    .QueuePosition = frmQueue.Location
                    .QueueSize = frmQueue.Size
                    .SplitSize = numSize.Value
                    .SplitTime = numTime.Value
                    ' SplitType True means split by size and False means split by time. SetupForm
                    ' reads it back the same way.
                    If radioSize.Checked = True Then
                        .SplitType = True
                    Else
                        .SplitType = False
                    End If
                    .HideMP4 = mnuHideMP4.Checked
                    .Priority = ThreadPriority
                    .KeepAll = mnuKeepAll.Checked
                    ' The advanced window stores its own options here, in the middle of the With
                    ' block. If it throws, the settings after it are not written.
                    frmAdvanced.SaveAdvSettings()
                    .iOSFreindly = mnuiOS.Checked
                    .bolSBTL = mnuUseSBTL.Checked
                    .bolCommandLine = mnuCommandLine.Checked
                    .frmCommandLinePos = frmCommandLine.Location
                    .frmCommandLineSize = frmCommandLine.Size
                End With
            Else
            End If
        Catch exSaveSettings As Exception
            ' The first setting that fails stops the rest, and the values assigned before it keep
            ' their new contents.
            MessageBox.Show("无法保存设置: " & exSaveSettings.Message, _
                            Application.ProductName & " " & Application.ProductVersion, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information, _
                            MessageBoxDefaultButton.Button1)
        End Try
        ' The tray icon is hidden before disposal so no stale icon is left in the notification
        ' area.
        NotifyIcon1.Visible = False
        Me.Dispose()
        frmQueue.Dispose()
        frmAdvanced.Dispose()
        ' Under Mono the DoEvents of a wait loop still running can take the quit message of this
        ' close, so the message loop is ended again once it is idle.
        AddHandler Application.Idle, AddressOf QuitWhenIdle
    End Sub
    ''' <summary>
    ''' Added to Application.Idle by FormClosing, so it first runs after this form has already been
    ''' disposed. It only compares the form reference and never touches its controls.
    ''' </summary>
    Private Sub QuitWhenIdle(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Mono raises Idle for the loops of every thread; only this window's own thread is meant.
        If Me.InvokeRequired Then Exit Sub
        ' While the program's own loop still runs for this window, the quit is posted at each idle
        ' until a loop that ends on it takes it. Once that loop has ended, this close is over.
        With My.Application.ApplicationContext
            If .MainForm IsNot Me Then
                ' The handler removes itself so later idle cycles do not run it again.
                RemoveHandler Application.Idle, AddressOf QuitWhenIdle
            Else
                ' Without a main form the quit message goes to the thread itself.
                .MainForm = Nothing
                Application.ExitThread()
                .MainForm = Me
            End If
        End With
    End Sub
    Private Sub frmMain_Load(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) _
                             Handles MyBase.Load
        ' SetupForm runs before the tray text is set, so a settings failure there still leaves the
        ' tray text set.
        Call SetupForm()
        NotifyIcon1.Text = Application.ProductName & " " & Application.ProductVersion
    End Sub
    Private Sub SetupForm()
        ' Normal is the fallback if reading settings throws before the stored priority is
        ' assigned.
        ThreadPriority = ProcessPriorityClass.Normal
        Try
            With My.Settings
                ' Settings are applied in order. An exception stops the remaining ones, which keep
                ' their designer values, but the code after the Try still runs.
                Me.Size = .FormSize
                Me.Location = .FormPosition
                mnuSaveSettings.Checked = .SaveOnExit
                mnuLogFile.Checked = .SaveLog
                mnuAOT.Checked = .AlwaysOnTop
                mnuHint.Checked = .HintTrack
                frmQueue.Size = .QueueSize
                frmQueue.Location = .QueuePosition
                numSize.Value = .SplitSize
                numTime.Value = .SplitTime
                ' Both radio buttons are set explicitly, so the pair never depends on which one
                ' the designer left checked.
                If .SplitType = True Then
                    radioSize.Checked = True
                    radioTime.Checked = False
                Else
                    radioSize.Checked = False
                    radioTime.Checked = True
                End If
                mnuHideMP4.Checked = .HideMP4
                ThreadPriority = .Priority
                mnuKeepAll.Checked = .KeepAll
                mnuiOS.Checked = .iOSFreindly
                mnuUseSBTL.Checked = .bolSBTL
                mnuCommandLine.Checked = .bolCommandLine
                frmCommandLine.Size = .frmCommandLineSize
                frmCommandLine.Location = .frmCommandLinePos
            End With
            frmAdvanced.LoadAdvSettings()  'Read saved advanced settings
            ' The stored class is mapped to a label for SetPriority. A value outside these six
            ' cases makes no call at all.
            Select Case ThreadPriority
                Case ProcessPriorityClass.RealTime
                    SetPriority("实时")
                Case ProcessPriorityClass.High
                    SetPriority("高")
                Case ProcessPriorityClass.AboveNormal
                    SetPriority("高于正常")
                Case ProcessPriorityClass.Normal
                    SetPriority("正常")
                Case ProcessPriorityClass.BelowNormal
                    SetPriority("低于正常")
                Case ProcessPriorityClass.Idle
                    SetPriority("空闲")
            End Select
            ' Only an unchecked menu changes the flag here. When the menu is checked,
            ' bolHideMP4Box keeps whatever value it already had.
            If mnuHideMP4.Checked = False Then bolHideMP4Box = False
            Dim queuepoint As Drawing.Point = frmQueue.Location
            ' A stored position of (0,0) is treated as never saved, and the queue is placed
            ' directly below the main window. For example, Top 100 and Height 400 put the queue at
            ' Top 500 with the same Left.
            If ((queuepoint.X = 0) And (queuepoint.Y = 0)) Then
                frmQueue.Top = (Me.Top + Me.Height)
                frmQueue.Left = Me.Left
            End If
        Catch exLoadSettings As Exception
            MessageBox.Show("无法加载设置: " & exLoadSettings.Message, _
                            Application.ProductName & " " & Application.ProductVersion, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information, _
                            MessageBoxDefaultButton.Button1)
        End Try
        Me.Text = Application.ProductName & " " & Application.ProductVersion
        ' AppPath always ends with a backslash, so tool and log names can be appended without
        ' adding a separator.
        AppPath = (Path.GetFullPath(Application.StartupPath) & "\")
        msLogFile = AppPath & mcsLogFile
        msMP4boxLog = AppPath & mcsMP4boxLog
        ' The quoted tool path is also kept in MP4BoxAndPath for use outside this handler.
        MP4BoxAndPath = Chr(34) & AppPath & "tools\MP4Box.exe" & Chr(34)
        ' The log flag is copied after the settings load, so it follows the restored menu state.
        If mnuLogFile.Checked = True Then
            mtShellAndWait.bLogFile = True
        Else
            mtShellAndWait.bLogFile = False
        End If
        ' Shelled starts out False, so closing before any run asks no question.
        Shelled = False
        ' These controls are moved onto the mux tab page at run time.
        combFPS.Parent = tabpMux
        lblDelay.Parent = tabpMux
        lstDelay.Parent = tabpMux
        lstFile.Parent = tabpMux
        lstFPS.Parent = tabpMux
        lstvMux.Parent = tabpMux
        btnAdd.Parent = tabpMux
        btnAddToQueue.Parent = tabpMux
        btnClear.Parent = tabpMux
        btnMux.Parent = tabpMux
        btnOutput.Parent = tabpMux
        btnRemove.Parent = tabpMux
        ' Index 0 means leave the rate unchanged, and the other entries are fixed rates. The reset
        ' handlers return the combo to this index 0.
        combFPS.Items.Add("无更改")
        combFPS.Items.Add("15")
        combFPS.Items.Add("23.976")
        combFPS.Items.Add("24")
        combFPS.Items.Add("25")
        combFPS.Items.Add("29.970")
        combFPS.Items.Add("30")
        combFPS.SelectedIndex = 0
        ' These two lists are hidden from the user.
        lstExtractCL.Visible = False
        lstExtractFile.Visible = False
        If mnuAOT.Checked = True Then
            frmQueue.TopMost = True
            Me.TopMost = True
        End If
    End Sub
    ''' <summary>
    ''' Called from Shown, so the window is visible while the three messages change, 2500 ms apart.
    ''' </summary>
    Public Sub InitStatusBar()
        sStatusLabel.Text = "欢迎使用 My MP4Box GUI..."
        Call Wait(2500)
        sStatusLabel.Text = "如果您喜欢该程序请捐赠..."
        Call Wait(2500)
        sStatusLabel.Text = "就绪..."
    End Sub
    'Adds the advanced options to the command line
    Private Sub SetAdvOptions()
        ' Every checked option appends a switch starting with a space, so CommandLine must already
        ' hold its start when this is called. ISMA takes precedence over 3GP because of the
        ' ElseIf.
        With frmAdvanced
            If mnuKeepAll.Checked = True Then
                CommandLine = CommandLine & " -keepall"
            End If
            If .rdoISMA.Checked = True Then
                CommandLine = CommandLine & " -isma"
            ElseIf .rdo3GP.Checked = True Then
                CommandLine = CommandLine & " -3gp"
            End If
            If mnuiOS.Checked = True Then
                CommandLine = CommandLine & " -ipod"
            End If
            If .chkTight.Checked = True Then
                CommandLine = CommandLine & " -tight"
            End If
            If .chkFlat.Checked = True Then
                CommandLine = CommandLine & " -flat"
            End If
            If .chkNoIOD.Checked = True Then
                CommandLine = CommandLine & " -no-iod"
            End If
            If .chkNoSys.Checked = True Then
                CommandLine = CommandLine & " -no-sys"
            End If
            If .chkCPRT.Checked = True Then
                ' Double quotes are stripped from the text so it stays a single quoted argument.
                ' For example, He said "hi" becomes -cprt "He said hi".
                CommandLine = CommandLine & " -cprt " & Chr(34) & Replace(.txtCRight.Text, Chr(34), String.Empty) & Chr(34)
            End If
            If .chkDref.Checked = True Then
                CommandLine = CommandLine & " -dref"
            End If
            If .chkNoDrop.Checked = True Then
                CommandLine = CommandLine & " -nodrop"
            End If
            If .chkSBR.Checked = True Then
                CommandLine = CommandLine & " -sbr"
            End If
            If .chkPacked.Checked = True Then
                CommandLine = CommandLine & " -packed"
            End If
            If .chkSBRx.Checked = True Then
                CommandLine = CommandLine & " -sbrx"
            End If
            If .chkMpeg4.Checked = True Then
                CommandLine = CommandLine & " -mpeg4"
            End If
            If .chkAgg.Checked = True Then
                ' The numeric box value is appended using its default string conversion.
                CommandLine = CommandLine & " -agg " & .numAgg.Value
            End If
            If .chkUnhint.Checked = True Then
                CommandLine = CommandLine & " -unhint"
            End If
            ' The hint sub-options are added only while the hint menu is checked. Otherwise they
            ' are ignored even if their boxes are ticked.
            If mnuHint.Checked = True Then
                CommandLine = CommandLine & " -hint"
                If .chkMTU.Checked = True Then
                    CommandLine = CommandLine & " -mtu " & .numMTU.Value
                End If
                If .chkMulti.Checked = True Then
                    CommandLine = CommandLine & " -multi " & .numMulti.Value
                End If
                If .chkRate.Checked = True Then
                    CommandLine = CommandLine & " -rate " & .numRate.Value
                End If
                If .chkCopy.Checked = True Then
                    CommandLine = CommandLine & " -copy"
                End If
                If .chkIOD.Checked = True Then
                    CommandLine = CommandLine & " -iod"
                End If
                If .chkHintMpeg4.Checked = True Then
                    ' This also emits -mpeg4, so with chkMpeg4 ticked as well the switch appears
                    ' twice.
                    CommandLine = CommandLine & " -mpeg4"
                End If
                If .chkRAP.Checked = True Then
                    CommandLine = CommandLine & " -rap"
                End If
                If .chkStatic.Checked = True Then
                    CommandLine = CommandLine & " -static"
                End If
                If .chkLATM.Checked = True Then
                    CommandLine = CommandLine & " -latm"
                End If
                If .chkOCR.Checked = True Then
                    CommandLine = CommandLine & " -ocr"
                End If
                If .chkSize.Checked = True Then
                    CommandLine = CommandLine & " -size"
                End If
                If .chkIDX.Checked = True Then
                    CommandLine = CommandLine & " -idx"
                End If
            End If
        End With
    End Sub
    Private Sub frmMain_Shown(ByVal sender As Object, _
                              ByVal e As System.EventArgs) _
                              Handles Me.Shown
        ' Running from Shown means the form is already on screen before the status messages begin.
        Call InitStatusBar()
    End Sub
    Private Sub mnuExit_Click() Handles mnuExit.Click
        Me.Close()
    End Sub
    Private Sub mnuAOT_Click() Handles mnuAOT.Click
        ' Both windows always get the same TopMost value.
        If mnuAOT.CheckState = CheckState.Checked Then
            frmQueue.TopMost = True
            Me.TopMost = True
        Else
            Me.TopMost = False
            frmQueue.TopMost = False
        End If
    End Sub
    Private Sub mnuQueue_Click() Handles mnuQueue.Click
        ' The queue window's visibility follows the menu's check state.
        If (mnuQueue.CheckState = CheckState.Checked) Then
            frmQueue.Show()
        Else
            frmQueue.Hide()
        End If
    End Sub
    Private Sub mnuViewLog_Click() Handles mnuViewLog.Click
        ' The existence check comes first, so Notepad is launched only for a file that is there.
        Dim fiLOG As New IO.FileInfo(AppPath & "\mymp4box_gui.log")
        If fiLOG.Exists = True Then
            Dim pLOG As New Process
            pLOG.StartInfo = New ProcessStartInfo("notepad.exe", AppPath & "\mymp4box_gui.log")
            pLOG.Start()
        Else
            MessageBox.Show("日志文件不存在.", _
                            Application.ProductName & " " & Application.ProductVersion, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information, _
                            MessageBoxDefaultButton.Button1)
        End If
    End Sub
    Private Sub mnuAbout_Click() Handles mnuAbout.Click
        ' A new about object is created on every click.
        Dim aboutform = New BGAbout
        With aboutform
            .About(Me)
        End With
    End Sub
    Private Sub RevertToDefaultsToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                        ByVal e As System.EventArgs) _
                                                        Handles mnuRevertDefaults.Click
        Dim msgboxresult As DialogResult
        msgboxresult = MessageBox.Show("这将重置所有保存的设置." & vbCrLf & vbCrLf & "重置?", _
                                        Application.ProductName & " " & Application.ProductVersion, _
                                        MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Question, _
                                        MessageBoxDefaultButton.Button1)
        ' Any answer except Yes leaves the settings untouched.
        If msgboxresult <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        Else
            ResetDefaults()
            ' After the reset, the advanced window's current values are saved so the stored
            ' advanced settings are written again.
            frmAdvanced.SaveAdvSettings()
        End If
    End Sub
    Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                       ByVal e As System.EventArgs) _
                                                       Handles mnuCheckUpdate.Click
        Dim msgboxresult As DialogResult
        msgboxresult = MessageBox.Show("如果您喜欢该应用程序, 请考虑捐赠." & vbCrLf & vbCrLf & "捐赠?", _
                                        Application.ProductName & " " & Application.ProductVersion, _
                                        MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Question, _
                                        MessageBoxDefaultButton.Button1)
        ' The first page is opened whatever the answer is. Yes additionally opens the second page.
        Dim oWebConnect As New BGWebConnect
        oWebConnect.Connect("http://my-mp4box-gui.example/download.html")
        If msgboxresult = Windows.Forms.DialogResult.Yes Then
            oWebConnect.Connect("http://my-mp4box-gui.example/donate.html")
        End If
    End Sub
    Private Sub MinimizeToTrayToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                      ByVal e As System.EventArgs) _
                                                      Handles mnuMinimizeTray.Click
        ' Both windows are hidden, and the tray icon handlers below bring them back.
        frmQueue.Hide()
        Me.Hide()
    End Sub
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) _
                                            Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub
    Private Sub NotifyIcon1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDown
        ' Only the left button restores. The queue window comes back only if its menu is checked,
        ' and a minimized window returns to normal.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Show()
            If mnuQueue.Checked = True Then
                frmQueue.Show()
            End If
            If Me.WindowState = FormWindowState.Minimized Then
                Me.WindowState = FormWindowState.Normal
            End If
        End If
    End Sub
    Private Sub ShowToolStripMenuItem_Click(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) _
                                            Handles ShowToolStripMenuItem.Click
        ' Same as a left click on the tray icon, except that a minimized state is not undone.
        Me.Show()
        If mnuQueue.Checked = True Then
            frmQueue.Show()
        End If
    End Sub
    Private Sub mnuViewMP4BoxLog_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) _
                                       Handles mnuViewMP4BoxLog.Click
        Dim fiMP4BoxLog As New System.IO.FileInfo(AppPath & "\mp4box_log.log")
        ' The file is checked for existence before Notepad opens it.
        If fiMP4BoxLog.Exists = True Then
            Dim pMP4BoxLog As New Process
            pMP4BoxLog.StartInfo = New ProcessStartInfo("notepad.exe", AppPath & "\mp4box_log.log")
            pMP4BoxLog.Start()
        Else
            MessageBox.Show("日志文件不存在.", _
                            Application.ProductName & " " & Application.ProductVersion, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information, _
                            MessageBoxDefaultButton.Button1)
        End If
    End Sub
    Private Sub mnuClearLogFiles_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) _
                                       Handles mnuClearLogFiles.Click
        Dim dlgResult As DialogResult
        dlgResult = MessageBox.Show("真的清除日志文件?", _
                                    Application.ProductName & " " & Application.ProductVersion, _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question, _
                                    MessageBoxDefaultButton.Button1)
        ' Existing logs are truncated to empty rather than deleted, and missing files are skipped.
        ' Any exception skips the success message.
        Try
            If dlgResult = Windows.Forms.DialogResult.Yes Then
                If File.Exists(msLogFile) Then
                    File.WriteAllText(msLogFile, "")
                End If

                If File.Exists(msMP4boxLog) Then
                    File.WriteAllText(msMP4boxLog, "")
                End If

                MessageBox.Show("日志清除成功.", _
                                Application.ProductName & " " & Application.ProductVersion, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information, _
                                MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            MessageBox.Show("错误: " & ex.Message & vbCrLf & vbCrLf & _
                            "同时清除日志文件.", _
                            Application.ProductName & " " & Application.ProductVersion, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Information, _
                            MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    Private Sub mnuSendBugReport_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) _
                                       Handles mnuSendBugReport.Click

        ' Shown modally, so the main window waits until the dialog closes.
        frmSendBugReport.ShowDialog()
    End Sub
    Private Sub mnuAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdvanced.Click
        ' Shown modally, so its choices are in place before the next CompileMux reads them.
        frmAdvanced.ShowDialog()
    End Sub
    Private Sub mnuHideMP4_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) _
                                 Handles mnuHideMP4.Click
        ' The check mark and bolHideMP4Box are always toggled together, matching the way SetupForm
        ' syncs them at load.
        If mnuHideMP4.Checked = True Then
            mnuHideMP4.Checked = False
            bolHideMP4Box = False
        Else
            mnuHideMP4.Checked = True
            bolHideMP4Box = True
        End If
    End Sub
End Class
