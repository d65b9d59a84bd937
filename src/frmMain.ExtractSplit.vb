' Handles the extract and split tabs of the main form and the process-priority menu. Opening files
' for extraction probes each one with MediaInfo and adds one lstvExtract row per video, audio and
' text track, plus an MP4Box argument string in lstExtractCL at the same index; the extract button
' relies on that shared position to match each checked row to its command. Splitting checks the
' chosen file's size or duration against the selected option, turns the start and end times into
' seconds, and has CompileSplit build CommandLine, which is then shown or run. Both kinds of run
' fill mtShellAndWait, start BackgroundWorker1 and pump messages until the worker is idle again.
' The priority menu items store a ProcessPriorityClass in ThreadPriority and pass their own
' caption to SetPriority.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces the extraction list with the tracks of every file picked in a multi-select dialog.
    ''' Each track produces exactly one list row and one command, added in the same order.
    ''' </summary>
    Private Sub btnExtractOpen_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnExtractOpen.Click

        Dim i As Integer
        Dim iCounter As Integer = 0


        i = lstvExtract.Items.Count

        Dim Path As String = String.Empty

        ' The three lists and the text box are cleared together, so lstvExtract rows and
        ' lstExtractCL commands stay aligned by index for btnExtract_Click.
        If i > 0 Then
            lstvExtract.Items.Clear()
            lstExtractFile.Items.Clear()
            lstExtractCL.Items.Clear()
            txtExtract.Text = String.Empty
        End If


        With OpenDLG
            .Title = "打开文件..."
            .FileName = String.Empty
            .Filter = "支持的文件|*.mp4;*.avi;*.ts;*.mov;*.3gp;*.3g2;*.m4v" & _
                        "|所有文件 (*.*)|*.*"
            .FilterIndex = 1
            .RestoreDirectory = True
            ' Multiselect is turned back off where processing finishes or stops on a missing file,
            ' so the split dialog that shares OpenDLG opens in single-select mode.
            .Multiselect = True

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' The title and status show the form is busy, and both buttons are disabled
                ' because the DoEvents call in the loop lets other clicks run while files are
                ' probed.
                Me.Text = Application.ProductName & " " & Application.ProductVersion & " - 正在处理..."
                sStatusLabel.Text = "正在添加文件, 请稍候... "
                btnExtractOpen.Enabled = False
                btnExtract.Enabled = False

                Dim Audio, Visual, Text As Integer
                Dim Tracks, ITrack As Integer
                Dim Extension As String
                Dim FullFileName As String
                Dim FileName As String
                Dim TrackID() As Integer

                For IFile = 0 To .FileNames.Count - 1
                    ' Lets the form repaint and process input between files.
                    Application.DoEvents()
                    Dim ListView01Item As ListViewItem
                    Dim ListView02Item As ListViewItem
                    Dim ListView03Item As ListViewItem
                    Dim MediaInfo01 As MediaInfo

                    TrackID = Nothing
                    FullFileName = .FileNames(IFile)
                    FileName = IO.Path.GetFileName(FullFileName)
                    Extension = IO.Path.GetExtension(FileName)
                    ' Normalises the extension, for example ".avi" to "AVI". This value alone
                    ' decides whether AVI-specific arguments are used.
                    Extension = UCase(Replace$(Extension, ".", ""))

                    ' A missing file stops the whole batch. Rows already added for earlier files
                    ' stay in the lists, and the controls are restored just as at the normal end.
                    If Not IO.File.Exists(FullFileName) Then
                        MessageBox.Show("文件不存在.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        OpenDLG.Multiselect = False
                        Me.Text = Application.ProductName & " " & Application.ProductVersion
                        sStatusLabel.Text = "就绪..."
                        btnExtractOpen.Enabled = True
                        btnExtract.Enabled = True
                        Exit Sub
                    End If

                    ' Shows the file being probed; after the loop this box holds the last file.
                    txtExtract.Text = FullFileName

                    MediaInfo01 = New MediaInfo
                    MediaInfo01.Open(FullFileName)

                    ' Passing UInteger.MaxValue as the stream number asks MediaInfo for the number
                    ' of streams of that kind, not a field of one stream.
                    Audio = MediaInfo01.Count_Get(StreamKind.Audio, UInteger.MaxValue)
                    Visual = MediaInfo01.Count_Get(StreamKind.Visual, UInteger.MaxValue)
                    Text = MediaInfo01.Count_Get(StreamKind.Text, UInteger.MaxValue)


                    Tracks = Audio + Visual + Text

                    If Visual > 0 Then
                        For ITrack = 0 To Visual - 1
                            ' mtVideoFile is a form-level holder that is overwritten for each
                            ' track. It is read only to build this track's row and command.
                            With mtVideoFile
                                .FileName = FileName
                                .Format = MediaInfo01.Get_(StreamKind.Visual, ITrack, "Format", InfoKind.Text, InfoKind.Name)
                                ' The rename affects only the displayed format text.
                                If .Format = "MPEG-4 Visual" Then
                                    .Format = "XViD"
                                End If
                                .Duration = MediaInfo01.Get_(StreamKind.Visual, ITrack, "Duration/String", InfoKind.Text, InfoKind.Name)
                                ' The MediaInfo "ID" field is what the non-AVI command passes to
                                ' -raw to select the track.
                                .TrackID = MediaInfo01.Get_(StreamKind.Visual, ITrack, "ID", InfoKind.Text, InfoKind.Name)

                                If .Duration = String.Empty Then
                                    .Duration = "Unknown"
                                End If

                                .Width = MediaInfo01.Get_(StreamKind.Visual, ITrack, "Width", InfoKind.Text, InfoKind.Name)
                                .Height = MediaInfo01.Get_(StreamKind.Visual, ITrack, "Height", InfoKind.Text, InfoKind.Name)
                                ' For example, a width of 1280 and a height of 720 give "1280 x
                                ' 720 pixels".
                                .Resolution = .Width & " x " & .Height & " pixels"

                                ' The row text is the file name with image index 0. The sub-item
                                ' carries the track kind, format, duration and resolution.
                                ListView01Item = New ListViewItem(.FileName, 0)
                                ListView01Item.SubItems.Add("视频 - " & .Format & " - " & .Duration & _
                                                            " - " & .Resolution)
                                lstvExtract.Items.Add(ListView01Item)

                                ' For AVI, extraction uses -aviraw with a fixed stream selector
                                ' rather than the MediaInfo track ID; other containers use -raw
                                ' with that ID.
                                If Extension = "AVI" Then
                                    ' The AVI command is the same for every video track. With
                                    ' several video streams, Exit For runs after the first row, so
                                    ' an AVI file never gets more than one video row.
                                    lstExtractCL.Items.Add(" -aviraw video " & Chr(34) & OpenDLG.FileNames(IFile) & Chr(34))
                                    If Visual > 1 Then
                                        MessageBox.Show("由于 mp4box 的限制, 仅第一个视频流将从 AVI 容器中提取.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Exit For
                                    End If
                                Else
                                    ' For example, track ID 2 of C:\a.mp4 gives the argument
                                    ' string ' -raw 2 "C:\a.mp4"'; the quotes keep paths with
                                    ' spaces intact.
                                    lstExtractCL.Items.Add(" -raw " & .TrackID & " " & Chr(34) & OpenDLG.FileNames(IFile) & Chr(34))
                                End If

                            End With
                        Next ITrack
                    End If

                    If Audio > 0 Then
                        For ITrack = 0 To Audio - 1
                            ' Follows the same pattern as video. "MPEG Audio" is displayed as MP3,
                            ' and any empty duration, bit rate, channel or sampling-rate field
                            ' gets placeholder text so the joined description keeps its shape.
                            With mtAudioFile

                                .FileName = FileName
                                .Format = MediaInfo01.Get_(StreamKind.Audio, ITrack, "Format", InfoKind.Text, InfoKind.Name)
                                If .Format = "MPEG Audio" Then
                                    .Format = "MP3"
                                End If
                                .Duration = MediaInfo01.Get_(StreamKind.Audio, ITrack, "Duration/String", InfoKind.Text, InfoKind.Name)

                                If .Duration = String.Empty Then
                                    .Duration = "Unkown"
                                End If

                                .BitRate = MediaInfo01.Get_(StreamKind.Audio, ITrack, "BitRate/String", InfoKind.Text, InfoKind.Name)

                                If .BitRate = String.Empty Then
                                    .BitRate = "Uknown"
                                End If

                                .Channels = MediaInfo01.Get_(StreamKind.Audio, ITrack, "Channel(s)/String", InfoKind.Text, InfoKind.Name)

                                If .Channels = String.Empty Then
                                    .Channels = "Uknown"
                                End If

                                .SamplingRate = MediaInfo01.Get_(StreamKind.Audio, ITrack, "SamplingRate/String", InfoKind.Text, InfoKind.Name)

                                If .SamplingRate = String.Empty Then
                                    .SamplingRate = "Uknown"
                                End If

                                .TrackID = MediaInfo01.Get_(StreamKind.Audio, ITrack, "ID", InfoKind.Text, InfoKind.Name)

                                ListView02Item = New ListViewItem(.FileName, 0)

                                ListView02Item.SubItems.Add("音频 - " & .Format & " - " & .Duration & " - " & _
                                                            .BitRate & " - " & .Channels & " - " & .SamplingRate)
                                lstvExtract.Items.Add(ListView02Item)

                                ' As with video, an AVI file gets a single "-aviraw audio" command
                                ' and at most one audio row.
                                If Extension = "AVI" Then
                                    lstExtractCL.Items.Add(" -aviraw audio " & Chr(34) & OpenDLG.FileNames(IFile) & Chr(34))
                                    If Audio > 1 Then
                                        MessageBox.Show("由于 mp4box 的限制, 仅第一个音频流将从 AVI 容器中提取.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Exit For
                                    End If
                                Else
                                    lstExtractCL.Items.Add(" -raw " & .TrackID & " " & Chr(34) & OpenDLG.FileNames(IFile) & Chr(34))
                                End If
                            End With
                        Next ITrack
                    End If

                    ' No guard is needed: when Text is 0, the range 0 To -1 runs no iterations.
                    For ITrack = 0 To Text - 1
                        With mtTextFile
                            .FileName = FileName
                            .Format = MediaInfo01.Get_(StreamKind.Text, ITrack, "Format", InfoKind.Text, InfoKind.Name)
                            MessageBox.Show(.Format, "文本")
                            .TrackID = MediaInfo01.Get_(StreamKind.Text, ITrack, "ID", InfoKind.Text, InfoKind.Name)

                            ListView03Item = New ListViewItem(.FileName, 0)

                            ' The Vobsub rename happens before the Timed Text test. Because that
                            ' test compares the display name, a renamed Vobsub track falls through
                            ' to -raw.
                            If .Format = "Vobsub" Then
                                .Format = "Vobsub DVD 字幕"
                            End If

                            ListView03Item.SubItems.Add("文本 - " & .Format)
                            lstvExtract.Items.Add(ListView03Item)
                            ' The test is case-insensitive through UCase. Timed Text tracks are
                            ' exported with MP4Box's -srt option; every other text format is
                            ' dumped with -raw and the track ID.
                            If UCase(.Format) = "TIMED TEXT" Then
                                lstExtractCL.Items.Add(" -srt " & .TrackID & " " & Chr(34) & OpenDLG.FileNames(IFile) & Chr(34))
                            Else
                                lstExtractCL.Items.Add(" -raw " & .TrackID & " " & Chr(34) & OpenDLG.FileNames(IFile) & Chr(34))
                            End If
                        End With
                    Next

                    ' Each file's MediaInfo handle is closed before the next file is opened.
                    MediaInfo01.Close()

                    ' lstExtractFile gets one entry per file, not per track, so its indices do not
                    ' line up with lstvExtract.
                    lstExtractFile.Items.Add(OpenDLG.FileNames(IFile))
                Next IFile

                OpenDLG.Multiselect = False
                Me.Text = Application.ProductName & " " & Application.ProductVersion
                sStatusLabel.Text = "就绪..."
                btnExtractOpen.Enabled = True
                btnExtract.Enabled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Runs MP4Box once for each checked extraction row, one after another, bracketed by log
    ''' banners when logging is on.
    ''' </summary>
    Private Sub btnExtract_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnExtract.Click

        Dim i As Integer
        Dim iStartExtract As Integer = 0


        ' Counts the checked rows; if none are checked, the user is told and nothing runs.
        For i = 0 To lstvExtract.Items.Count - 1
            If lstvExtract.Items(i).Checked Then
                iStartExtract += 1
            End If
        Next

        If iStartExtract < 1 Then
            MessageBox.Show("没有要分离的.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Start and end banners are written only when the log menu item is checked; StartExtract
        ' and EndExtract repeat that check themselves.
        If mnuLogFile.Checked = True Then
            StartExtract()
        End If

        ' As while files are read, nothing new is opened or started while the tracks run.
        btnExtractOpen.Enabled = False
        btnExtract.Enabled = False
        txtExtract.AllowDrop = False

        ' iCounter indexes both the row and its lstExtractCL command, so this depends on the lists
        ' being filled in step by btnExtractOpen_Click.
        For iCounter As Integer = 0 To lstvExtract.Items.Count - 1
            If lstvExtract.Items(iCounter).Checked = True Then
                Shelled = True
                mtShellAndWait.bNoTerminate = False
                mtShellAndWait.sLogFile = msLogFile
                mtShellAndWait.sMP4BoxLogFile = msMP4boxLog
                ' The executable is tools\MP4Box.exe under AppPath, quoted so that paths with
                ' spaces work.
                mtShellAndWait.sCommand = Chr(34) & AppPath & "tools\MP4Box.exe" & Chr(34)
                mtShellAndWait.sArguments = lstExtractCL.Items(iCounter)
                timeShell.Enabled = True
                ' RunWorkerAsync throws if the worker is still busy. Waiting here until IsBusy
                ' clears runs the commands one at a time, while DoEvents keeps the form
                ' responsive.
                BackgroundWorker1.RunWorkerAsync()
                While BackgroundWorker1.IsBusy
                    Application.DoEvents()
                End While
            End If
        Next
        ' Controls are re-enabled only after every checked row has run.
        btnExtractOpen.Enabled = True
        btnExtract.Enabled = True
        txtExtract.AllowDrop = True

        If mnuLogFile.Checked = True Then
            EndExtract()
        End If

        ' CommandLine is shared with the split path and is reset after each extraction.
        CommandLine = String.Empty

    End Sub

    ''' <summary>
    ''' Appends a start banner with the current general-date timestamp to both msLogFile and
    ''' msMP4boxLog. It returns True when logging is on and False otherwise. Under On Error Resume
    ''' Next, a failed open or write is skipped and still returns True.
    ''' </summary>
    Private Function StartExtract()
        On Error Resume Next
        Dim iLogFile As Integer
        Dim iMP4boxFile As Integer

        If mnuLogFile.Checked = True Then

            ' FreeFile returns the same number until that number is opened, so each handle is
            ' taken just before its own FileOpen.
            iLogFile = FreeFile()
            FileOpen(iLogFile, msLogFile, OpenMode.Append)
            iMP4boxFile = FreeFile()
            FileOpen(iMP4boxFile, msMP4boxLog, OpenMode.Append)
            ' The leading vbCrLf separates this banner from earlier entries; PrintLine then adds
            ' its own line ending after the trailing vbCrLf.
            PrintLine(iLogFile, vbCrLf & "*** 开始分离工作 " & _
                      Format(Now, "general date") & " ***" & vbCrLf)
            PrintLine(iMP4boxFile, vbCrLf & "*** 开始分离工作 " & _
                         Format(Now, "general date") & " ***" & vbCrLf)
            FileClose(iLogFile)
            FileClose(iMP4boxFile)
            StartExtract = True
        Else
            StartExtract = False
        End If

    End Function

    ''' <summary>
    ''' Mirrors StartExtract with an end banner. There is no leading blank line, so the end banner
    ''' sits directly under the run output.
    ''' </summary>
    Private Function EndExtract()
        On Error Resume Next
        Dim iLogFile As Integer
        Dim iMP4boxFile As Integer

        If mnuLogFile.Checked = True Then

            iLogFile = FreeFile()
            FileOpen(iLogFile, msLogFile, OpenMode.Append)
            iMP4boxFile = FreeFile()
            FileOpen(iMP4boxFile, msMP4boxLog, OpenMode.Append)
            PrintLine(iLogFile, "*** 结束分离工作 " & _
                      Format(Now, "general date") & " ***" & vbCrLf)
            PrintLine(iMP4boxFile, "*** 结束分离工作 " & _
                      Format(Now, "general date") & " ***" & vbCrLf)
            FileClose(iLogFile)
            FileClose(iMP4boxFile)

            EndExtract = True
        Else
            EndExtract = False
        End If

    End Function

    ''' <summary>
    ''' Picks a single file for splitting and warns when it has more than one video track. Only the
    ''' path is kept, in txtSplitOpen, which btnSplit_Click reads back.
    ''' </summary>
    Private Sub btnSplitOpen_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnSplitOpen.Click

        With OpenDLG
            .Title = "打开文件..."
            .FileName = String.Empty
            .Filter = "支持的文件|*.mp4;*.m4a;*.m4b;*.m4v;*.mov;*.3gp;*.3g2" & _
                        "|所有文件 (*.*)|*.*"
            .FilterIndex = 1
            .RestoreDirectory = True

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim j As Integer
                Dim MI As MediaInfo
                Dim FullFileName As String
                Dim FileName As String
                Dim Extension As String
                FullFileName = OpenDLG.FileName
                FileName = IO.Path.GetFileName(FullFileName)
                Extension = IO.Path.GetExtension(FileName)
                Extension = UCase(Replace$(Extension, ".", ""))

                If Not IO.File.Exists(FullFileName) Then
                    MessageBox.Show("文件不存在.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If


                MI = New MediaInfo
                MI.Open(FullFileName)

                j = 0

                ' j starts at 0, so it holds the video stream count. More than one video stream
                ' triggers the warning but still accepts the file.
                j += MI.Count_Get(StreamKind.Visual, UInteger.MaxValue)
                If j > 1 Then
                    MessageBox.Show("分割具有多个视频轨道的文件可能会导致错误.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                MI.Close()


                txtSplitOpen.Text = FullFileName
            End If

        End With
    End Sub

    ''' <summary>
    ''' Validates the split options against the file, converts the start and end masks to seconds,
    ''' has CompileSplit build CommandLine, and then shows or runs it.
    ''' </summary>
    Private Sub btnSplit_Click( _
         ByVal sender As System.Object, ByVal e As System.EventArgs) _
         Handles btnSplit.Click

        Dim FullFileName As String
        Dim FileName As String
        Dim Extension As String
        FullFileName = txtSplitOpen.Text
        FileName = IO.Path.GetFileName(FullFileName)
        Extension = IO.Path.GetExtension(FileName)
        Extension = UCase(Replace$(Extension, ".", ""))


        Dim m_iFile As Object
        Dim m_lFileLength As Long

        Dim m_length As String = 0
        Dim m_AudioLength As String = 0
        Dim sLenght As String = String.Empty

        Dim sEndDurationHours As String
        Dim sEndDurationMins As String
        Dim sEndDurationSecs As String
        Dim sStartDurationHours As String
        Dim sStartDurationMins As String
        Dim sStartDurationSecs As String
        Dim iStartSeconds As Integer
        Dim iEndSeconds As Integer

        ' txtSplitOpen can be edited or left empty, so the path is checked again here.
        If Not IO.File.Exists(FullFileName) Then
            MessageBox.Show("文件不存在.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        m_iFile = FreeFile()

        ' LOF on the file opened for Input gives its length in bytes.
        FileOpen(m_iFile, FullFileName, OpenMode.Input)
        m_lFileLength = LOF(m_iFile)
        FileClose(m_iFile)

        ' Converts bytes to MiB; for example, 157286400 / 1024 / 1024 = 150. CUInt rounds the
        ' result, and the check applies only when split-by-size is selected.
        If CUInt(m_lFileLength / 1024 / 1024) < numSize.Value And radioSize.Checked = True Then
            MessageBox.Show("文件大小小于选择的大小.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim MI1 As New MediaInfo


        MI1.Open(FullFileName)
        ' Duration is read as text in milliseconds from video track 0, with audio track 0 used
        ' when there is no video duration.
        m_length = MI1.Get_(StreamKind.Visual, 0, "Duration", InfoKind.Text, InfoKind.Name)
        m_AudioLength = MI1.Get_(StreamKind.Audio, 0, "Duration", InfoKind.Text, InfoKind.Name)
        MI1.Close()

        ' m_length is a String that holds minutes after conversion; for example, "5400000" / 1000
        ' / 60 stores "90". If both durations are empty, it becomes 0.
        If m_length <> "" Then
            m_length = (m_length / 1000) / 60
        Else
            If m_AudioLength <> "" Then
                m_length = (m_AudioLength / 1000) / 60
            Else
                m_length = 0
            End If
        End If

        Dim lReturn As DialogResult
        ' Applies only when split-by-time is selected. An unknown length (0) asks whether to
        ' continue, while a known length shorter than numTime is refused.
        If m_length < numTime.Value And radioTime.Checked = True Then
            If m_length = 0 Then
                lReturn = MessageBox.Show("无法检测流时长." & vbNewLine & vbNewLine & "继续?", Application.ProductName & " " & _
                Application.ProductVersion, _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                MessageBoxDefaultButton.Button1)
                If lReturn = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            Else
                MessageBox.Show("文件时长小于选择的时长.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        End If



        ' The masks are read as HH:MM:SS, with hours at 1-2, minutes at 4-5 and seconds at the
        ' last two characters; for example, "01:02:03" gives 3600 + 120 + 3 = 3723 seconds.
        sStartDurationHours = Strings.Left(maskStartDuration.Text, 2)
        sStartDurationMins = Mid(maskStartDuration.Text, 4, 2)
        sStartDurationSecs = Strings.Right(maskStartDuration.Text, 2)
        sEndDurationHours = Strings.Left(maskedEndDuration.Text, 2)
        sEndDurationMins = Mid(maskedEndDuration.Text, 4, 2)
        sEndDurationSecs = Strings.Right(maskedEndDuration.Text, 2)

        ' The String parts are converted to numbers implicitly by the arithmetic.
        iStartSeconds = (sStartDurationHours * 60 * 60) + (sStartDurationMins * 60) + sStartDurationSecs
        iEndSeconds = (sEndDurationHours * 60 * 60) + (sEndDurationMins * 60) + sEndDurationSecs

        ' These range checks run only in duration-extract mode; equal start and end times are
        ' rejected as well, because the test is >=.
        If radioExtractDuration.Checked = True Then
            If iStartSeconds >= iEndSeconds Then
                MessageBox.Show("开始分割时间不能大于结束分割时间.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' m_length is in minutes, so it is scaled to seconds. Both ends must lie strictly
            ' before the end of the file, where its length is known.
            If m_length > 0 And (iStartSeconds >= m_length * 60 Or iEndSeconds >= m_length * 60) Then
                MessageBox.Show("选择的持续时间大于文件的持续时间.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        End If


        ' CommandLine, read right after this call, is what gets shown or run.
        CompileSplit(iStartSeconds, iEndSeconds, FullFileName)

        ' With the command-line menu checked, the command is shown modally instead of run, and
        ' CommandLine is not cleared on this path.
        If mnuCommandLine.Checked = True Then
            frmCommandLine.txtCommandLine.Text = CommandLine
            frmCommandLine.ShowDialog(Me)
        Else

            mtShellAndWait.bNoTerminate = False
            mtShellAndWait.sLogFile = msLogFile
            mtShellAndWait.sMP4BoxLogFile = msMP4boxLog
            mtShellAndWait.sCommand = Chr(34) & AppPath & "tools\MP4Box.exe" & Chr(34)
            mtShellAndWait.sArguments = CommandLine
            ' Seconds is zeroed before timeShell is enabled for this run.
            Seconds = 0
            timeShell.Enabled = True
            ' As in btnExtract_Click, the loop waits for the worker to finish while keeping the
            ' form responsive.
            BackgroundWorker1.RunWorkerAsync()
            While BackgroundWorker1.IsBusy
                Application.DoEvents()
            End While

            CommandLine = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Each priority menu item sets ThreadPriority and then calls SetPriority with the clicked
    ''' item's caption.
    ''' </summary>
    Private Sub mnuNormal_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnuNormal.Click

        ' The value stored here is the one SetPriority works with.
        ThreadPriority = ProcessPriorityClass.Normal
        SetPriority(sender.ToString)

    End Sub

    Private Sub mnuBelowN_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnuBelowN.Click

        ' Below normal.
        ThreadPriority = ProcessPriorityClass.BelowNormal
        SetPriority(sender.ToString)

    End Sub

    Private Sub mnuHigh_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnuHigh.Click

        ' High.
        ThreadPriority = ProcessPriorityClass.High
        SetPriority(sender.ToString)

    End Sub

    Private Sub mnuAboveN_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnuAboveN.Click

        ' Above normal.
        ThreadPriority = ProcessPriorityClass.AboveNormal
        SetPriority(sender.ToString)

    End Sub

    Private Sub mnuRealtime_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnuRealtime.Click

        ' RealTime is the highest ProcessPriorityClass value.
        ThreadPriority = ProcessPriorityClass.RealTime
        SetPriority(sender.ToString)

    End Sub

    Private Sub mnuIdle_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnuIdle.Click

        ' Idle is the lowest ProcessPriorityClass value.
        ThreadPriority = ProcessPriorityClass.Idle
        SetPriority(sender.ToString)

    End Sub

End Class
