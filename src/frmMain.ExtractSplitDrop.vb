' Handles files dropped onto the extract and split text boxes. For extraction, each dropped file
' is probed with MediaInfo. Every video, audio and text track becomes a row in lstvExtract, and a
' matching command argument string goes into lstExtractCL at the same index. The file path goes
' into lstExtractFile. The shared mtVideoFile, mtAudioFile and mtTextFile records in
' modShellAndWait are overwritten as scratch for each track. The split drop keeps one file path,
' and CompileCommandline dispatches on a numeric mux option.
Imports System.IO
Imports System.Environment


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " 处理拖放到控件中的文件 "

    ''' <summary>
    ''' Every row added to lstvExtract below is followed by exactly one add to lstExtractCL, so row
    ''' n of the list view and command n stay paired. Any code that removes or reorders rows must
    ''' keep the two lists in step.
    ''' </summary>
    Private Sub txtExtract_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtExtract.DragDrop

        ' 处理其他文本输入文件 发送者 Mpeg4 选项卡页中的文本输入控件
        Dim astrFiles() As String = e.Data.GetData(DataFormats.FileDrop)
        Dim iItemsCount As Integer
        iItemsCount = lstvExtract.Items.Count
        ' A new drop replaces the previous selection instead of appending to it, and the clearing
        ' is keyed on the list view having rows.
        If iItemsCount > 0 Then
            lstvExtract.Items.Clear()
            lstExtractFile.Items.Clear()
            lstExtractCL.Items.Clear()
            txtExtract.Text = String.Empty
        End If


        ' The buttons are disabled during probing so an extraction cannot start on half-built
        ' lists. The DoEvents call in the loop lets the window repaint and handle input meanwhile.
        Me.Text = Application.ProductName & " " & Application.ProductVersion & " - 正在处理..."
        sStatusLabel.Text = "正在添加文件, 请稍候... "
        btnExtractOpen.Enabled = False
        btnExtract.Enabled = False

        ' 获取文件
        Dim w, iAudioCount, iVideoCount, iTextCount, iVideo, iAudio, iText As Integer
        Dim sName, sPath, ext As String
        For w = 0 To astrFiles.Count - 1
            Application.DoEvents()
            sPath = astrFiles(w)
            sName = IO.Path.GetFileName(sPath)
            ext = IO.Path.GetExtension(sName)
            ' The extension is stripped of its dot and upper-cased, so "clip.avi" and "clip.AVI"
            ' both yield "AVI" for the container checks below.
            ext = UCase(Replace$(ext, ".", ""))
            ' A missing file ends the whole drop and restores the title, status and buttons.
            ' Entries already added for earlier files in the same drop stay in the lists.
            If Not IO.File.Exists(sPath) Then
                MessageBox.Show("文件不存在.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Me.Text = Application.ProductName & " " & Application.ProductVersion
                sStatusLabel.Text = "就绪..."
                btnExtractOpen.Enabled = True
                btnExtract.Enabled = True
                Exit Sub
            End If
            ' With several files dropped, the box ends up showing the last path processed.
            txtExtract.Text = sPath

            Dim BasicInfoMP4 As New MediaInfo
            ' Count_Get with UInteger.MaxValue as the stream number returns how many streams of
            ' that kind exist, not a field of one stream.
            BasicInfoMP4.Open(sPath)
            'get audio track count
            iAudioCount = BasicInfoMP4.Count_Get(StreamKind.Audio, UInteger.MaxValue)
            'get video track count
            iVideoCount = BasicInfoMP4.Count_Get(StreamKind.Visual, UInteger.MaxValue)
            'get text track count
            iTextCount = BasicInfoMP4.Count_Get(StreamKind.Text, UInteger.MaxValue)
            'add video track to list
            If iVideoCount > 0 Then
                For iVideo = 0 To iVideoCount - 1
                    'set some track info
                    modShellAndWait.mtVideoFile.FileName = sName
                    ' Get_ reads a named field of stream number iVideo as text. The index is
                    ' MediaInfo's order, while TrackID from the "ID" field is what the command
                    ' line uses to pick the track.
                    modShellAndWait.mtVideoFile.Format = BasicInfoMP4.Get_(StreamKind.Visual, iVideo, "Format", InfoKind.Text, InfoKind.Name)
                    'set proper value for xvid content
                    If modShellAndWait.mtVideoFile.Format = "MPEG-4 Visual" Then modShellAndWait.mtVideoFile.Format = "XViD"
                    modShellAndWait.mtVideoFile.Duration = BasicInfoMP4.Get_(StreamKind.Visual, iVideo, "Duration/String", InfoKind.Text, InfoKind.Name)
                    modShellAndWait.mtVideoFile.TrackID = BasicInfoMP4.Get_(StreamKind.Visual, iVideo, "ID", InfoKind.Text, InfoKind.Name)
                    ' An empty duration is replaced so the row text has no blank segment between
                    ' its dashes.
                    If modShellAndWait.mtVideoFile.Duration = String.Empty Then modShellAndWait.mtVideoFile.Duration = "Unknown"
                    modShellAndWait.mtVideoFile.Width = BasicInfoMP4.Get_(StreamKind.Visual, iVideo, "Width", InfoKind.Text, InfoKind.Name)
                    modShellAndWait.mtVideoFile.Height = BasicInfoMP4.Get_(StreamKind.Visual, iVideo, "Height", InfoKind.Text, InfoKind.Name)
                    ' For example, a width of 1920 and a height of 1080 give "1920 x 1080 pixels".
                    modShellAndWait.mtVideoFile.Resolution = modShellAndWait.mtVideoFile.Width & " x " & modShellAndWait.mtVideoFile.Height & " pixels"
                    'add video source to list
                    Dim objvListItem As New ListViewItem(modShellAndWait.mtVideoFile.FileName, 0)
                    objvListItem.SubItems.Add("视频 - " & modShellAndWait.mtVideoFile.Format & " - " & modShellAndWait.mtVideoFile.Duration & " - " & modShellAndWait.mtVideoFile.Resolution)
                    lstvExtract.Items.Add(objvListItem)
                    ' AVI streams are addressed by the fixed "-aviraw" keyword instead of a track ID.
                    ' With several streams, the first stream's row and command are added, then the
                    ' message is shown and the loop ends, so an AVI lists at most one video row.
                    If ext = "AVI" Then
                        ' The leading space lets the argument be appended to a longer command. The
                        ' path is wrapped in quotes so paths containing spaces stay one argument.
                        lstExtractCL.Items.Add(" -aviraw video """ & astrFiles(w) & """")
                        If iVideoCount > 1 Then
                            MessageBox.Show("由于 mp4box 的限制, 仅第一个视频流将从 AVI 容器中提取.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            Exit For
                        End If
                    Else
                        ' For example, track ID 2 of C:\a b.mp4 gives ` -raw 2 "C:\a b.mp4"`.
                        lstExtractCL.Items.Add(" -raw " & modShellAndWait.mtVideoFile.TrackID & " """ & astrFiles(w) & """")
                    End If
                Next iVideo
            End If
            'add audio track to list
            If iAudioCount > 0 Then
                ' Mirrors the video loop, with bit rate, channels and sampling rate added to the
                ' row text and a placeholder used when any of them is empty.
                For iAudio = 0 To iAudioCount - 1
                    'set some track info
                    modShellAndWait.mtAudioFile.FileName = sName
                    modShellAndWait.mtAudioFile.Format = BasicInfoMP4.Get_(StreamKind.Audio, iAudio, "Format", InfoKind.Text, InfoKind.Name)
                    'set proper value for mp3 content
                    If modShellAndWait.mtAudioFile.Format = "MPEG Audio" Then modShellAndWait.mtAudioFile.Format = "MP3"
                    modShellAndWait.mtAudioFile.Duration = BasicInfoMP4.Get_(StreamKind.Audio, iAudio, "Duration/String", InfoKind.Text, InfoKind.Name)
                    If modShellAndWait.mtAudioFile.Duration = String.Empty Then modShellAndWait.mtAudioFile.Duration = "Unkown"
                    modShellAndWait.mtAudioFile.BitRate = BasicInfoMP4.Get_(StreamKind.Audio, iAudio, "BitRate/String", InfoKind.Text, InfoKind.Name)
                    If modShellAndWait.mtAudioFile.BitRate = String.Empty Then modShellAndWait.mtAudioFile.BitRate = "Uknown"
                    modShellAndWait.mtAudioFile.Channels = BasicInfoMP4.Get_(StreamKind.Audio, iAudio, "Channel(s)/String", InfoKind.Text, InfoKind.Name)
                    If modShellAndWait.mtAudioFile.Channels = String.Empty Then modShellAndWait.mtAudioFile.Channels = "Uknown"
                    modShellAndWait.mtAudioFile.SamplingRate = BasicInfoMP4.Get_(StreamKind.Audio, iAudio, "SamplingRate/String", InfoKind.Text, InfoKind.Name)
                    If modShellAndWait.mtAudioFile.SamplingRate = String.Empty Then modShellAndWait.mtAudioFile.SamplingRate = "Uknown"
                    modShellAndWait.mtAudioFile.TrackID = BasicInfoMP4.Get_(StreamKind.Audio, iAudio, "ID", InfoKind.Text, InfoKind.Name)
                    'add audio source to list
                    Dim objaListItem As New ListViewItem(modShellAndWait.mtAudioFile.FileName, 0)
                    objaListItem.SubItems.Add("音频 - " & modShellAndWait.mtAudioFile.Format & " - " & modShellAndWait.mtAudioFile.Duration & " - " & modShellAndWait.mtAudioFile.BitRate & " - " & modShellAndWait.mtAudioFile.Channels & " - " & modShellAndWait.mtAudioFile.SamplingRate)
                    lstvExtract.Items.Add(objaListItem)
                    ' AVI audio follows the same rule as AVI video: " -aviraw audio" replaces the
                    ' track ID. With several audio streams, the loop stops after the first row and
                    ' command.
                    If ext = "AVI" Then
                        lstExtractCL.Items.Add(" -aviraw audio """ & astrFiles(w) & """")
                        If iAudioCount > 1 Then
                            MessageBox.Show("由于 mp4box 的限制, 仅第一个音频流将从 AVI 容器中提取.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            Exit For
                        End If
                    Else
                        lstExtractCL.Items.Add(" -raw " & modShellAndWait.mtAudioFile.TrackID & " """ & astrFiles(w) & """")
                    End If
                Next iAudio
            End If
            'add text track to list
            For iText = 0 To iTextCount - 1
                'set some track info
                modShellAndWait.mtTextFile.FileName = sName
                modShellAndWait.mtTextFile.Format = BasicInfoMP4.Get_(StreamKind.Text, iText, "Format", InfoKind.Text, InfoKind.Name)
                modShellAndWait.mtTextFile.TrackID = BasicInfoMP4.Get_(StreamKind.Text, iText, "ID", InfoKind.Text, InfoKind.Name)
                'add text track to list
                Dim objtListItem As New ListViewItem(modShellAndWait.mtTextFile.FileName, 0)
                ' The display rename happens after TrackID is read, and the format test below sees
                ' the renamed value. A Vobsub track therefore falls to the -raw branch.
                If modShellAndWait.mtTextFile.Format = "Vobsub" Then modShellAndWait.mtTextFile.Format = "Vobsub DVD 字幕"
                objtListItem.SubItems.Add("文本 - " & modShellAndWait.mtTextFile.Format)
                lstvExtract.Items.Add(objtListItem)
                ' The comparison is case-insensitive, so "Timed Text" in any casing gets -srt with
                ' its track ID, and every other text format gets -raw.
                If UCase(modShellAndWait.mtTextFile.Format) = "TIMED TEXT" Then
                    lstExtractCL.Items.Add(" -srt " & modShellAndWait.mtTextFile.TrackID & " """ & astrFiles(w) & """")
                Else
                    lstExtractCL.Items.Add(" -raw " & modShellAndWait.mtTextFile.TrackID & " """ & astrFiles(w) & """")
                End If
            Next iText
            ' The MediaInfo handle is closed before the next file opens a new one.
            BasicInfoMP4.Close()
            ' This list gains one entry per file while lstExtractCL gains one per track, so the
            ' two do not line up by index.
            lstExtractFile.Items.Add(astrFiles(w))
        Next w


        ' The shared open dialog is set back to single selection after a drop.
        OpenDLG.Multiselect = False

        Me.Text = Application.ProductName & " " & Application.ProductVersion
        sStatusLabel.Text = "就绪..."
        btnExtractOpen.Enabled = True
        btnExtract.Enabled = True
    End Sub

    ''' <summary>
    ''' Only file drops set the Copy effect. Any other data keeps the default effect, so it cannot
    ''' be dropped.
    ''' </summary>
    Private Sub txtExtract_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtExtract.DragEnter

        ' 处理文件输入拖放到文本输入控件中 在 mpeg4 选项卡页面
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Only the first dropped file is used, and any others in the same drop are ignored.
    ''' </summary>
    Private Sub txtSplitOpen_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtSplitOpen.DragDrop

        ' 处理其他文本输入文件 发送者 Mpeg4 选项卡页中的文本输入控件
        Dim astrFiles() As String
        Dim sPath, sName, ext As String
        astrFiles = e.Data.GetData(DataFormats.FileDrop)
        sPath = astrFiles(0)
        sName = IO.Path.GetFileName(sPath)
        ext = IO.Path.GetExtension(sName)
        ext = UCase(Replace$(ext, ".", ""))
        ' A missing file leaves txtSplitOpen unchanged.
        If Not IO.File.Exists(sPath) Then
            MessageBox.Show("文件不存在.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' 获取 mpeg4 基本信息
        Dim BasicInfoMP4 As New MediaInfo
        BasicInfoMP4.Open(sPath)
        Dim i As Integer = 0
        ' i starts at 0, so it ends up holding the number of video streams reported by MediaInfo.
        i = i + BasicInfoMP4.Count_Get(StreamKind.Visual, UInteger.MaxValue) 'get video track count
        ' The warning does not reject the file: the path is still placed in the box after it is
        ' shown.
        If i > 1 Then
            ' 检查可能导致错误的条件
            MessageBox.Show("分割具有多个视频轨道的文件可能会导致错误.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
        BasicInfoMP4.Close()
        ' The path is recorded only after the media probe is closed.
        txtSplitOpen.Text = sPath
    End Sub

    Private Sub txtSplitOpen_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtSplitOpen.DragEnter

        ' 处理文件输入拖放到文本输入控件中 在 mpeg4 选项卡页面
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Matches the extract box rule: files are accepted as a copy, and other data is
            ' refused.
            e.Effect = DragDropEffects.Copy
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Selects how the command line is built from a numeric mux option. Option 0 hands off to
    ''' CompileMux.
    ''' </summary>
    Private Sub CompileCommandline(ByVal iMuxOption As Integer)

        Select Case iMuxOption
            Case 0
                CompileMux()
            Case 1

            Case 2

            Case 3

        End Select


    End Sub


End Class
