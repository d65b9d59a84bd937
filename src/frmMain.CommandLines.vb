' Builds argument strings for the bundled MP4Box.exe from the form's lists and options, for four
' jobs: muxing, joining, extracting and splitting. Each Compile method writes into the shared
' CommandLine field. timeShell2_Tick passes CommandLine to mtShellAndWait and runs it on
' BackgroundWorker1, pumping messages until the worker finishes; meanwhile timeShell_Tick copies
' progress into the title bar, tray icon and status bar. After a run, SaveDLG.FileName and
' CommandLine are both emptied, so the next job must be compiled again. ResetDefaults restores the
' window layout and options and stores them in My.Settings.
Option Explicit On
Option Infer On

Imports System.IO
Imports System.Threading
Imports System.ComponentModel


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "建立命令行"
    Private Sub CompileMux()
        ' With an empty file list the method leaves CommandLine empty and does nothing else. The
        ' first list entry is taken as the main track. Each "-add" opens a quoted argument, the
        ' colon-separated options go inside it, and a closing quote is appended after the options.
        Dim lngItems As Integer = lstFile.Items.Count
        CommandLine = String.Empty
        If Not lngItems < 1 Then
            ' A default output name is made only when none was chosen; the source extension is
            ' kept, so C:\v\a.h264 becomes C:\v\a.h264-muxed.mp4.
            If SaveDLG.FileName = String.Empty Then SaveDLG.FileName = Path.GetFullPath(CStr(lstFile.Items.Item(0))) & "-muxed.mp4"
            ' SetAdvOptions runs after CommandLine is cleared and before the first -add is
            ' appended.
            SetAdvOptions()
            If combFPS.SelectedIndex = 0 Then
                ' The delay keeps its sign, so "-500" starts the track earlier. Only this first
                ' track gets an fps value.
                CommandLine += " -add """ & lstFile.Items.Item(0) & ":fps=" & lstFPS.Items.Item(0) & ":delay=" & CStr(lstDelay.Items.Item(0))
            Else
                CommandLine += " -add """ & lstFile.Items.Item(0) & ":fps=" & combFPS.Text & ":delay=" & CStr(lstDelay.Items.Item(0))
            End If
            ' "Unknown" and "NULL" act as the list markers for "no language" and "no title"; with
            ' no title, the file name without its folder is used.
            If lstLang.Items.Item(0) <> "Unknown" Then CommandLine += ":lang=" & lstLang.Items.Item(0)
            If lstTitle.Items.Item(0) <> "NULL" Then
                CommandLine += ":name=" & lstTitle.Items.Item(0)
            Else
                Dim sPath As String = CStr(lstFile.Items.Item(0))
                Dim sFileName As String = Path.GetFileName(sPath)
                CommandLine += ":name=" & sFileName
            End If
            ' The pixel aspect option is added only when sPAR holds a value.
            If sPAR <> "" Then
                CommandLine += ":par=" & sPAR
            End If
            CommandLine += """"
            Dim lngSubs As Integer = 0
            Dim lngSounds As Integer = 0
            ' Every later file is classified by extension, and each is opened with MediaInfo to
            ' count its audio streams. Only the final branch, for files that are not subtitles or
            ' chapters, uses that count.
            For i As Integer = 1 To lngItems - 1
                Dim sPath As String = CStr(lstFile.Items.Item(i))
                Dim sFileName As String = Path.GetFileName(sPath)
                Dim strExt As String = Path.GetExtension(sFileName)
                strExt = Replace(strExt, ".", String.Empty)
                Dim lngAudio As Integer
                Dim midMedia As New MediaInfo
                midMedia.Open(sPath)
                lngAudio = midMedia.Count_Get(StreamKind.Audio)
                midMedia.Close()
                ' lngSubs counts IDX files as well as SUB and SRT. So in [video, a.idx, b.srt] the
                ' SRT is the second subtitle and, in sbtl mode, gets ":disabled". IDX files get no
                ' delay or language, only a name.
                If UCase(strExt) = "IDX" Or UCase(strExt) = "SUB" Or UCase(strExt) = "SRT" Then
                    lngSubs += 1
                    If UCase(strExt) = "IDX" Then
                        CommandLine += " -add """ & lstFile.Items.Item(i)
                    Else
                        ' In sbtl mode, text subtitles go into alternate group 2 and only the
                        ' first one stays enabled.
                        If mnuUseSBTL.Checked = True Then
                            CommandLine += " -add """ & lstFile.Items.Item(i) & ":hdlr=sbtl:group=2:layer=-1:delay=" & CStr(lstDelay.Items.Item(i))
                            If lstLang.Items.Item(i) <> "Unknown" Then CommandLine += ":lang=" & lstLang.Items.Item(i)
                            If lngSubs >= 2 Then CommandLine += ":disabled"
                        Else
                            CommandLine += " -add """ & lstFile.Items.Item(i) & ":delay=" & CStr(lstDelay.Items.Item(i))
                            If lstLang.Items.Item(i) <> "Unknown" Then CommandLine += ":lang=" & lstLang.Items.Item(i)
                        End If
                    End If
                    If lstTitle.Items.Item(i) <> "NULL" Then
                        CommandLine += ":name=" & lstTitle.Items.Item(i)
                    Else
                        CommandLine += ":name=" & sFileName
                    End If
                ElseIf UCase(strExt) = "XML" Or UCase(strExt) = "OGG" Or UCase(strExt) = "OGM" Or UCase(strExt) = "TXT" Or UCase(strExt) = "TTXT" Then
                    If combFPS.SelectedIndex = 0 Then
                        If UCase(strExt) = "OGM" Or UCase(strExt) = "OGG" Then
                            CommandLine += " -chap """ & lstFile.Items.Item(i)
                        Else
                            CommandLine += " -add """ & lstFile.Items.Item(i)
                        End If
                    Else
                        If UCase(strExt) = "OGM" Or UCase(strExt) = "OGG" Then
                            CommandLine += " -chap """ & lstFile.Items.Item(i)
                        Else
                            CommandLine += " -add """ & lstFile.Items.Item(i)
                        End If
                    End If
                Else
                    ' A file with no audio stream is added with only delay and language and is not
                    ' counted. A file with audio increments lngSounds, and in sbtl mode it is put
                    ' in group 1, where the second and later audio tracks are disabled.
                    If lngAudio = 0 Then
                        CommandLine += " -add """ & lstFile.Items.Item(i) & ":delay=" & CStr(lstDelay.Items.Item(i))
                        If lstLang.Items.Item(i) <> "Unknown" Then CommandLine += ":lang=" & lstLang.Items.Item(i)
                    Else
                        If lngAudio >= 1 Then
                            lngSounds += 1
                            If mnuUseSBTL.Checked = True Then
                                CommandLine += " -add """ & lstFile.Items.Item(i) & ":group=1:delay=" & CStr(lstDelay.Items.Item(i))
                                If lstLang.Items.Item(i) <> "Unknown" Then CommandLine += ":lang=" & lstLang.Items.Item(i)
                                If lngSounds >= 2 Then CommandLine += ":disabled"
                            Else
                                CommandLine += " -add """ & lstFile.Items.Item(i) & ":delay=" & CStr(lstDelay.Items.Item(i))
                                If lstLang.Items.Item(i) <> "Unknown" Then CommandLine += ":lang=" & lstLang.Items.Item(i)
                            End If
                        End If
                    End If
                    If lstTitle.Items.Item(i) <> "NULL" Then
                        CommandLine += ":name=" & lstTitle.Items.Item(i)
                    Else
                        CommandLine += ":name=" & sFileName
                    End If
                End If
                CommandLine += """"
                ' Lets the form repaint between the MediaInfo probes, since each file is opened on
                ' the UI thread.
                System.Windows.Forms.Application.DoEvents()
                lngAudio = 0
            Next i
            ' Tags the output with the application name and version, then names the destination
            ' with -new.
            CommandLine += " -itags tool=""" & System.Windows.Forms.Application.ProductName & " " & System.Windows.Forms.Application.ProductVersion & " <http://muxer-home.example>""" & " -new """ & SaveDLG.FileName & """"

        End If
    End Sub
    ''' <summary>
    ''' Files are concatenated with -cat in list order, so reordering lstJoinFile changes the output
    ''' order. The default name follows the muxing rule, e.g. a.mp4 becomes a.mp4-joined.mp4.
    ''' </summary>
    Private Sub CompileJoin()
        Dim lngItems As Integer = lstJoinFile.Items.Count
        CommandLine = String.Empty
        If SaveDLG.FileName = String.Empty Then SaveDLG.FileName = Path.GetFullPath(CStr(lstJoinFile.Items.Item(0))) & "-joined" & ".mp4"
        SetAdvOptions()
        CommandLine += " -cat """ & lstJoinFile.Items.Item(0) & """"
        For i As Integer = 1 To lngItems - 1
            CommandLine += " -cat """ & lstJoinFile.Items.Item(i) & """"
            System.Windows.Forms.Application.DoEvents()
        Next
        CommandLine += " -itags tool=""" & System.Windows.Forms.Application.ProductName & " " & System.Windows.Forms.Application.ProductVersion & " <http://muxer-home.example>""" & " -new """ & SaveDLG.FileName & """"
    End Sub
    ''' <summary>
    ''' lstExtractCL must stay index-aligned with lstvExtract, because entry i is used only when row
    ''' i is checked. Entries are joined with no separator added. With bolRun False the string
    ''' starts with the quoted executable path; otherwise it holds only the arguments.
    ''' </summary>
    Private Sub CompileDemux(ByVal bolRun As Boolean)
        Dim lngItems As Integer = lstvExtract.Items.Count
        If bolRun = False Then
            CommandLine = """" & AppPath & "tools\MP4Box.exe" & """"
        Else
            CommandLine = String.Empty
        End If
        For i As Integer = 0 To lngItems - 1
            If lstvExtract.Items(i).Checked = True Then CommandLine += lstExtractCL.Items.Item(i)
        Next
    End Sub
    ''' <summary>
    ''' CommandLine starts as -hint when hinting is on and empty otherwise, so each split builds
    ''' only its own command.
    ''' </summary>
    Private Sub CompileSplit(ByVal sStartSecondsTotal As Object, ByVal sEndSecondsTotal As Object, ByVal FileandPath As Object)
        If mnuHint.Checked = True Then CommandLine = " -hint" Else CommandLine = String.Empty
        ' Only one split mode applies. For example, size 700 gives "-splits 716800" and time 60
        ' gives "-split 3600". With no radio button checked, only the hint option and the file
        ' remain.
        If radioSize.Checked Then
            CommandLine += " -splits " & CStr(numSize.Value * 1024D)
        ElseIf radioTime.Checked Then
            CommandLine += " -split " & CStr(numTime.Value * 60D)
        ElseIf radioExtractDuration.Checked Then
            ' The start and end values are inserted as given, forming "start:end".
            CommandLine += " -splitx " & sStartSecondsTotal & ":" & sEndSecondsTotal
        End If
        CommandLine += " """ & FileandPath & """"
    End Sub
#End Region

    ''' <summary>
    ''' Polls the Shelled flag. When it is clear, the timer restores the idle title and ready text
    ''' and switches itself off. While it is set, only worker output containing "|" is shown in the
    ''' status bar.
    ''' </summary>
    Private Sub timeShell_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timeShell.Tick
        System.Windows.Forms.Application.DoEvents()
        If Shelled = False Then
            Me.Text = System.Windows.Forms.Application.ProductName & " " & System.Windows.Forms.Application.ProductVersion
            timeShell.Enabled = False
            sStatusLabel.Text = "就绪..."
            NotifyIcon1.Text = System.Windows.Forms.Application.ProductName & " " & System.Windows.Forms.Application.ProductVersion
            sStatusJob.Text = String.Empty
        Else
            Me.Text = System.Windows.Forms.Application.ProductName & " " & System.Windows.Forms.Application.ProductVersion & " - 正在处理... " & ""
            NotifyIcon1.Text = System.Windows.Forms.Application.ProductName & " " & System.Windows.Forms.Application.ProductVersion & " - 正在处理... " & ""
            If InStr(mtShellAndWait.sThreadOutput, "|") Then
                sStatusLabel.Text = mtShellAndWait.sThreadOutput
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the external tool on the worker thread. InStr here uses the default binary compare, so
    ''' only "error" in lowercase or the Chinese word for error in sMp4boxLog triggers the message.
    ''' Clearing SaveDLG.FileName makes the next Compile method build a fresh default name.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ShellAndWait(mtShellAndWait)
        If (InStr(sMp4boxLog, "错误") Or InStr(sMp4boxLog, "error")) Then
            MessageBox.Show("工作有错误. 请参阅下面并查看日志以了解更多详细信息." & vbCrLf & vbCrLf & "MP4Box.exe 输出:" & vbCrLf & sMp4boxLog, System.Windows.Forms.Application.ProductName & " " & System.Windows.Forms.Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
        SaveDLG.FileName = String.Empty
    End Sub

    ''' <summary>
    ''' Sets fixed defaults and writes them to My.Settings. The queue window is placed directly
    ''' under the main form, at Top 100+232=332.
    ''' </summary>
    Private Sub ResetDefaults()
        Me.Top = 100
        Me.Left = 100
        Me.Width = 630
        Me.Height = 232
        mnuSaveSettings.Checked = True
        mnuAOT.Checked = False
        mnuHint.Checked = False
        mnuLogFile.Checked = True
        mnuHideMP4.Checked = True
        mnuKeepAll.Checked = False
        mnuiOS.Checked = False
        mnuUseSBTL.Checked = False
        mnuCommandLine.Checked = False
        numSize.Value = 700
        numTime.Value = 60
        radioSize.Checked = True
        frmQueue.Width = 630
        frmQueue.Height = 250
        frmQueue.Top = Me.Top + Me.Height
        frmQueue.Left = Me.Left
        ThreadPriority = ProcessPriorityClass.Normal
        SetPriority("正常")
        frmCommandLine.Width = 320
        frmCommandLine.Height = 335
        frmCommandLine.Top = 100
        frmCommandLine.Left = 100
        ' Within this block, frmCommandLinePos and frmCommandLineSize are assigned twice, and the
        ' later frmCommandLine values are what remain.
        With My.Settings
            .frmCommandLinePos = Me.Location
            .frmCommandLineSize = Me.Size
            .FormSize = Me.Size
            .FormPosition = Me.Location
            .SaveLog = mnuLogFile.Checked
            .AlwaysOnTop = mnuAOT.Checked
            .HintTrack = mnuHint.Checked
            .QueuePosition = frmQueue.Location
            .QueueSize = frmQueue.Size
            .SplitSize = CType(numSize.Value, Integer)
            .SplitTime = CType(numTime.Value, Integer)
            If radioSize.Checked = True Then
                .SplitType = True
            Else
                .SplitType = False
            End If
            .HideMP4 = mnuHideMP4.Checked
            .Priority = CType(ThreadPriority, Integer)
            .KeepAll = mnuKeepAll.Checked
            ' SaveAdvSettings runs before the loop below unchecks frmAdvanced's checkboxes and
            ' resets its numbers.
            frmAdvanced.SaveAdvSettings()
            .iOSFreindly = mnuiOS.Checked
            .bolSBTL = mnuUseSBTL.Checked
            .bolCommandLine = mnuCommandLine.Checked
            .frmCommandLinePos = frmCommandLine.Location
            .frmCommandLineSize = frmCommandLine.Size
        End With
        ' Only direct children of frmAdvanced whose exact type is CheckBox are cleared; nested or
        ' derived controls are skipped.
        For Each crlThisControl As System.Windows.Forms.Control In frmAdvanced.Controls
            If crlThisControl.GetType Is GetType(CheckBox) Then CType(crlThisControl, CheckBox).Checked = False
        Next
        frmAdvanced.rdoNone.Checked = True
        frmAdvanced.numAgg.Value = 1
        frmAdvanced.numMTU.Value = 1450
        frmAdvanced.numMulti.Value = 100
        frmAdvanced.numRate.Value = 90000
    End Sub

    ''' <summary>
    ''' Forces a full repaint of the tab page when it is resized.
    ''' </summary>
    Private Sub tabpExtract_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpExtract.SizeChanged
        tabpExtract.Refresh()
    End Sub

    Private Sub tabpSplit_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpSplit.SizeChanged
        tabpSplit.Refresh()
    End Sub

    Private Sub tabpMux_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpMux.SizeChanged
        tabpMux.Refresh()
    End Sub

    Private Sub tabpJoin_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpJoin.SizeChanged
        tabpJoin.Refresh()
    End Sub

    ''' <summary>
    ''' Disabling the timer first makes each enable produce exactly one run. The arguments are
    ''' whatever CommandLine holds at this moment.
    ''' </summary>
    Private Sub timeShell2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timeShell2.Tick
        'Here we go...
        timeShell2.Enabled = False
        mtShellAndWait.bNoTerminate = False
        mtShellAndWait.sLogFile = msLogFile
        mtShellAndWait.sMP4BoxLogFile = msMP4boxLog
        mtShellAndWait.sCommand = """" & AppPath & "tools\MP4Box.exe" & """"
        mtShellAndWait.sArguments = CommandLine
        Seconds = 0
        With Me
            .timeShell.Enabled = True
            .BackgroundWorker1.RunWorkerAsync()
            ' This waits on the UI thread but keeps pumping messages, so timeShell ticks and the
            ' worker's dialog can still be processed until the worker finishes.
            While .BackgroundWorker1.IsBusy
                System.Windows.Forms.Application.DoEvents()
            End While
        End With
        ' Clearing CommandLine means a later tick without a new Compile call runs with no
        ' arguments.
        CommandLine = String.Empty
    End Sub

End Class
