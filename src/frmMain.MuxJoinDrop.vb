Option Explicit On

Imports System.Diagnostics
Imports System.Runtime.InteropServices
Imports System.Text.Encoding
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds dropped files to the mux list. Each file is sorted by stream counts first (video, then
    ''' audio), then by extension (subtitles, then chapters). Some rejections end the whole drop,
    ''' while a file with no known stream only shows a message and the loop moves on.
    ''' </summary>
    Private Sub lstvMux_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstvMux.DragDrop
        'A collection of "files" to import (come in the form of strings).
        Dim DroppedFiles() As String = e.Data.GetData(DataFormats.FileDrop)

        'Reset what kind of file we have
        Dim myFileExt As String = "*.idx;*.srt;*.ttxt;*.264;*.aac;*.h264;*.cmp;*.ac3;*.mp3;*.m4a;*.m4v;*.m1v;*.m2v;*.263;*.h263;*.26l;*.h26l;*.avi;*.mp4;*.m2t;*.ts;*.mpg;*.mpeg;*.vob;*.f4v;*.flv|所有文件 (*.*)|*.*"

        'This loops through all the files and adds those that are streamable to the mux list.
        For i As Integer = 0 To DroppedFiles.Count - 1
            'First check how many items are currently on our list
            Dim NumberOfItemsInList As Integer = Me.lstFile.Items.Count

            'Get our file path
            Dim FilePath As String = DroppedFiles(i)

            'Get just the filename and extension
            Dim FileName As String = IO.Path.GetFileName(FilePath)
            ' Extensions are compared through UCase, so matching ignores case.
            Dim FileExt As String = IO.Path.GetExtension(FileName)
            'Remove the '.' from the extension
            FileExt = Replace(FileExt, ".", "")

            'Instantiate MediaInfo
            Dim FileMediaInfo As New MediaInfo

            'Open the file
            FileMediaInfo.Open(FilePath)

            'Get number of audio/video and text streams
            Dim num_audio As Integer = FileMediaInfo.Count_Get(StreamKind.Audio, UInteger.MaxValue)
            Dim num_video As Integer = FileMediaInfo.Count_Get(StreamKind.Visual, UInteger.MaxValue)
            Dim num_text As Integer = FileMediaInfo.Count_Get(StreamKind.Text, UInteger.MaxValue)

            'Messages to display if streams don't agree with this version, or if busy.
            If num_video > 0 And NumberOfItemsInList > 0 Then
                MessageBox.Show("混合时仅支持一个视频流." & vbCrLf & vbCrLf & "通过合并标签支持合并连接.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                FileMediaInfo.Close()
                Exit Sub

                'Process a audio/video file
            ElseIf num_video > 0 Then
                'Populate mtFile structure
                mtVideoFile.FileName = FileName
                mtVideoFile.Format = FileMediaInfo.Get_(StreamKind.Visual, 0, "Format", InfoKind.Text, InfoKind.Name)

                ' The join checks compare these Format strings between files, so this rename must
                ' stay the same as the one in lstvJoin_DragDrop.
                If mtVideoFile.Format = "MPEG-4 Visual" Then
                    mtVideoFile.Format = "XViD"
                End If

                mtVideoFile.FormatInfo = FileMediaInfo.Get_(StreamKind.Visual, 0, "Format/Info", InfoKind.Text, InfoKind.Name)
                ' Empty MediaInfo values are replaced with "Unknown" so the row text has no empty
                ' fields between the separators.
                If mtVideoFile.FormatInfo = String.Empty Then
                    mtVideoFile.FormatInfo = "Unknown"
                End If

                mtVideoFile.FormatProfile = FileMediaInfo.Get_(StreamKind.Visual, 0, "Codec_Profile", InfoKind.Text, InfoKind.Name)
                If mtVideoFile.FormatProfile = String.Empty Then
                    mtVideoFile.FormatProfile = "Unknown"
                End If

                mtVideoFile.Duration = FileMediaInfo.Get_(StreamKind.Visual, 0, "Duration/String", InfoKind.Text, InfoKind.Name)
                If mtVideoFile.Duration = String.Empty Then
                    mtVideoFile.Duration = "Unknown"
                End If

                mtVideoFile.FrameRate = FileMediaInfo.Get_(StreamKind.Visual, 0, "FrameRate", InfoKind.Text, InfoKind.Name)
                If mtVideoFile.FrameRate = String.Empty Then
                    mtVideoFile.FrameRate = "Unknown"
                End If

                mtVideoFile.BitRate = FileMediaInfo.Get_(StreamKind.Visual, 0, "BitRate/String", InfoKind.Text, InfoKind.Name)
                If mtVideoFile.BitRate = String.Empty Then
                    mtVideoFile.BitRate = "Unknown"
                End If

                mtVideoFile.Width = FileMediaInfo.Get_(StreamKind.Visual, 0, "Width", InfoKind.Text, InfoKind.Name)
                mtVideoFile.Height = FileMediaInfo.Get_(StreamKind.Visual, 0, "Height", InfoKind.Text, InfoKind.Name)
                ' For a 1920 by 1080 stream this gives "1920 x 1080 pixels"; the join resolution
                ' check compares this whole string, so its wording must match in both handlers.
                mtVideoFile.Resolution = mtVideoFile.Width & " x " & mtVideoFile.Height & " pixels"

                'ListView items
                Dim videoIt As New ListViewItem(mtVideoFile.FileName, 0)
                videoIt.SubItems.Add(mtVideoFile.Format & " - " & mtVideoFile.FormatInfo & " - " & mtVideoFile.FormatProfile & " - " & mtVideoFile.Duration & " - " & mtVideoFile.BitRate & " - " & mtVideoFile.FrameRate & " Fps" & " - " & mtVideoFile.Resolution)

                'listviews
                Me.lstvMux.Items.Add(videoIt)
                ' The full dropped path is stored here, while the list view shows only the file
                ' name.
                Me.lstFile.Items.Add(DroppedFiles(i))
                'Frame Rate
                If mtVideoFile.FrameRate = "Unknown" Then
                    Me.lstFPS.Items.Add("NULL")
                Else
                    Me.lstFPS.Items.Add(mtVideoFile.FrameRate)
                End If
                'Delay
                Me.lstDelay.Items.Add("0")
                'Title
                If FileMediaInfo.Get_(StreamKind.Visual, 0, "Title", InfoKind.Text, InfoKind.Name) = "" Then
                    ' The title falls back to the file name when the field is empty.
                    Me.lstTitle.Items.Add(FileName)
                Else
                    Me.lstTitle.Items.Add(FileMediaInfo.Get_(StreamKind.Visual, 0, "Title", InfoKind.Text, InfoKind.Name))
                End If
                'Language
                Me.lstLang.Items.Add("Unknown")
                'Process a audio only file
            ElseIf num_audio > 0 And num_video < 1 Then
                'First check to see if there aren't any video streams already in the mux list
                If NumberOfItemsInList = 0 Then
                    MessageBox.Show("首先添加视频流.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    FileMediaInfo.Close()
                    Exit Sub
                End If

                'Populate mtFile structure
                mtAudioFile.FileName = FileName
                mtAudioFile.Format = FileMediaInfo.Get_(StreamKind.Audio, 0, "Format", InfoKind.Text, InfoKind.Name)

                'Changes format so it contains MP3
                If mtAudioFile.Format = "MPEG Audio" Then
                    mtAudioFile.Format = "MP3"
                End If

                mtAudioFile.Duration = FileMediaInfo.Get_(StreamKind.Audio, 0, "Duration/String", InfoKind.Text, InfoKind.Name)
                If mtAudioFile.Duration = String.Empty Then
                    mtAudioFile.Duration = "Unkown"
                End If

                mtAudioFile.BitRate = FileMediaInfo.Get_(StreamKind.Audio, 0, "BitRate/String", InfoKind.Text, InfoKind.Name)
                If mtAudioFile.BitRate = String.Empty Then
                    mtAudioFile.BitRate = "Uknown"
                End If

                mtAudioFile.Channels = FileMediaInfo.Get_(StreamKind.Audio, 0, "Channel(s)/String", InfoKind.Text, InfoKind.Name)
                If mtAudioFile.Channels = String.Empty Then
                    mtAudioFile.Channels = "Uknown"
                End If

                mtAudioFile.SamplingRate = FileMediaInfo.Get_(StreamKind.Audio, 0, "SamplingRate/String", InfoKind.Text, InfoKind.Name)
                If mtAudioFile.SamplingRate = String.Empty Then
                    mtAudioFile.SamplingRate = "Uknown"
                End If

                'Grab ISO/IEC 639-2 B code (eng, che)
                mtAudioFile.Language = FileMediaInfo.Get_(StreamKind.Audio, 0, "Language/String2", InfoKind.Text, InfoKind.Name)

                'If no ISO/IEC 639-2  B code then atleast get the 3 letter ISO/IEC 639-2 T code (msa, zho)
                If mtAudioFile.Language = String.Empty Then
                    mtAudioFile.Language = FileMediaInfo.Get_(StreamKind.Audio, 0, "Language/String3", InfoKind.Text, InfoKind.Name)
                End If

                'If we still don't have anything then just call it unknown.
                If mtAudioFile.Language = String.Empty Then
                    mtAudioFile.Language = "Unknown"
                End If

                'ListView items
                Dim audioIt As New ListViewItem(mtAudioFile.FileName, 0)
                audioIt.SubItems.Add(mtAudioFile.Format & " - " & mtAudioFile.Duration & " - " & mtAudioFile.BitRate & " - " & mtAudioFile.Channels & " - " & mtAudioFile.SamplingRate)

                'listviews
                Me.lstvMux.Items.Add(audioIt)
                Me.lstFile.Items.Add(DroppedFiles(i))
                'Frame Rate
                Me.lstFPS.Items.Add("NULL")
                'Delay
                Me.lstDelay.Items.Add("0")
                'Title
                If FileMediaInfo.Get_(StreamKind.Audio, 0, "Title", InfoKind.Text, InfoKind.Name) = "" Then
                    Me.lstTitle.Items.Add(FileName)
                Else
                    Me.lstTitle.Items.Add(FileMediaInfo.Get_(StreamKind.Audio, 0, "Title", InfoKind.Text, InfoKind.Name))
                End If
                'Language
                Me.lstLang.Items.Add(mtAudioFile.Language)
                'Process "text" .idx or .srt files
            ElseIf UCase(FileExt) = "SRT" Or UCase(FileExt) = "IDX" Or UCase(FileExt) = "TTXT" Then
                'First check to see if there aren't any video streams already in the mux list
                If NumberOfItemsInList < 1 Then
                    MessageBox.Show("首先添加视频流.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    FileMediaInfo.Close()
                    Exit Sub
                End If

                'Populate mtFile structure
                mtTextFile.FileName = FileName
                mtTextFile.Format = FileMediaInfo.Get_(StreamKind.Text, 0, "Format", InfoKind.Text, InfoKind.Name)

                'Grab ISO/IEC 639-2 B code (eng, che)
                mtTextFile.Language = FileMediaInfo.Get_(StreamKind.Text, 0, "Language/String2", InfoKind.Text, InfoKind.Name)

                'If no ISO/IEC 639-2  B code then atleast get the 3 letter ISO/IEC 639-2 T code (msa, zho)
                If mtTextFile.Language = String.Empty Then
                    mtTextFile.Language = FileMediaInfo.Get_(StreamKind.Text, 0, "Language/String3", InfoKind.Text, InfoKind.Name)
                End If

                'If we still don't have anything then just call it unknown.
                If mtTextFile.Language = String.Empty Then
                    mtTextFile.Language = "Unknown"
                End If

                'Check if we where given the wrong stream
                If mtTextFile.Format = "RLE" Then
                    MessageBox.Show("加载 IDX 文件而不是子文件.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    FileMediaInfo.Close()
                    Exit Sub
                End If

                'First determine what kind of "text" file we have (.srt or .idx) and the viseverca
                If UCase(FileExt) = "SRT" Then 'If we have a .srt file then we know a lot about it
                    mtTextFile.Format = "SRT"
                    mtTextFile.StreamType = "SubRip OCR 字幕"
                    'Since an .idx file contains both it's subs and contol file in one we now need to find it's "partner" (.sub)
                ElseIf UCase(FileExt) = "IDX" Then
                    'Determine how many characters the file length is
                    Dim FileLength As Integer = Len(FilePath) - 4

                    'Now get a file path without the last 4 characters (the .idx)
                    Dim MyOriginalFile As String = Strings.Left(FilePath, FileLength)

                    'Now test to see if there exists an associated .sub with the .idx
                    'If there are then we need to handle it differently
                    'Basicly if the IDX has something like _en.idx or .cn.idx or something.
                    'Basicly MP4Box is "strict", if the IDX is more complex IE: file.en.idx,
                    'then we need to make a copy of the idx to the %temp% && copy the sub as well
                    'with the add idx to work (The idx file must be called <filename>.idx, 
                    'not <filename>.<lang>.idx)

                    'Test if it contains a 2nd "." (The first "." being the one in the extention)
                    If InStr(MyOriginalFile, ".") Then

                        'Ok so copy the necessary files and save them in a temp file 
                        'so that MP4Box CAN handle it.
                        Try
                            'Now update our FilePath with %temp% path && remove any symbols from filename
                            'This not only handles any special chars in the FileName, but ensures we 
                            'are not confused if there are other copies of this file located in the windows temp directory.
                            'Which would END badly.
                            FilePath = IO.Path.GetTempPath() & Replace(FileName, ".", "_") & ".idx"

                            'Now copy this idx to the temp directory so we can handle it properly (over an earlier copy).
                            File.Copy(DroppedFiles(i), FilePath, True)

                            'Path of the associated .sub in the temp directory
                            Dim MySubFilePath As String = Replace(FilePath, ".idx", ".sub")

                            'Check if the .sub already exisits there (likely on 2nd run)
                            If Not File.Exists(MySubFilePath) Then
                                'Now copy the .sub file to the same name as the idx filename
                                File.Copy(Replace(DroppedFiles(i), ".idx", ".sub", , , CompareMethod.Text), MySubFilePath)
                            End If

                        Catch ex As Exception
                            ' Without both copies there is nothing to mux, so no row is added.
                            MessageBox.Show("创建临时文件时出错." & vbCrLf & vbCrLf & "原始错误: " & ex.Message, Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            FileMediaInfo.Close()
                            Exit Sub
                        End Try
                    End If

                    'Now we add the file from the temp directory instead.

                    mtTextFile.Format = "IDX/SUB"
                    mtTextFile.StreamType = "Vobsub DVD 字幕"
                Else
                    MessageBox.Show("无法识别流.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    FileMediaInfo.Close()
                    Exit Sub
                End If

                'ListView items
                Dim textIt As New ListViewItem(mtTextFile.FileName, 0)
                textIt.SubItems.Add(mtTextFile.Format & " - " & mtTextFile.StreamType)

                'Listview
                Me.lstvMux.Items.Add(textIt)
                ' Unlike the audio and video branches, this stores FilePath, which may be the temp
                ' copy rather than the dropped file.
                Me.lstFile.Items.Add(FilePath)
                'Frame Rate
                Me.lstFPS.Items.Add("NULL")
                'Delay
                Me.lstDelay.Items.Add("0")
                'Title
                If FileMediaInfo.Get_(StreamKind.Visual, 0, "Title", InfoKind.Text, InfoKind.Name) = "" Then
                    Me.lstTitle.Items.Add(FileName)
                Else
                    Me.lstTitle.Items.Add(FileMediaInfo.Get_(StreamKind.Visual, 0, "Title", InfoKind.Text, InfoKind.Name))
                End If
                'Language
                Me.lstLang.Items.Add(mtTextFile.Language)
                'Process .xml, .ogg, .ogm, and .txt
            ElseIf UCase(FileExt) = "XML" Or UCase(FileExt) = "OGG" Or UCase(FileExt) = "OGM" Or UCase(FileExt) = "TXT" Or UCase(FileExt) = "TTXT" Then
                'Populate mtFile structure
                mtChapterFile.FileName = FileName
                mtChapterFile.Format = FileMediaInfo.Get_(StreamKind.Text, 0, "Format", InfoKind.Text, InfoKind.Name)

                'Grab ISO/IEC 639-2 B code (eng, che)
                mtChapterFile.Language = FileMediaInfo.Get_(StreamKind.Text, 0, "Language/String2", InfoKind.Text, InfoKind.Name)

                'If no ISO/IEC 639-2  B code then atleast get the 3 letter ISO/IEC 639-2 T code (msa, zho)
                If mtChapterFile.Language = String.Empty Then
                    mtChapterFile.Language = FileMediaInfo.Get_(StreamKind.Text, 0, "Language/String3", InfoKind.Text, InfoKind.Name)
                End If

                'If we still don't have anything then just call it unknown.
                If mtChapterFile.Language = String.Empty Then
                    mtChapterFile.Language = "Unknown"
                End If

                ' The format read from MediaInfo above is replaced here, so every chapter row
                ' shows "Chap".
                mtChapterFile.Format = "Chap"
                mtChapterFile.StreamType = "章节文件"

                'ListView items
                Dim chapterIt As New ListViewItem(mtChapterFile.FileName, 0)
                chapterIt.SubItems.Add(mtChapterFile.Format & " - " & mtChapterFile.StreamType)

                'Listview
                Me.lstvMux.Items.Add(chapterIt)
                Me.lstFile.Items.Add(FilePath)
                'Frame Rate
                Me.lstFPS.Items.Add("NULL")
                'Delay
                Me.lstDelay.Items.Add("0")
                'Title
                If FileMediaInfo.Get_(StreamKind.Visual, 0, "Title", InfoKind.Text, InfoKind.Name) = "" Then
                    Me.lstTitle.Items.Add(FileName)
                Else
                    Me.lstTitle.Items.Add(FileMediaInfo.Get_(StreamKind.Visual, 0, "Title", InfoKind.Text, InfoKind.Name))
                End If
                'Language
                Me.lstLang.Items.Add(mtChapterFile.Language)
            Else
                'Does not contain any known streams
                MessageBox.Show("文件不包含已知的音频, 视频, 字幕或章节流.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If

            'Close the mediafile
            FileMediaInfo.Close()
        Next
    End Sub

    ''' <summary>
    ''' WinForms raises DragDrop only when DragEnter set an effect other than None; data that is not
    ''' a file list keeps None and cannot be dropped.
    ''' </summary>
    Private Sub lstvMux_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstvMux.DragEnter
        ' Make sure that the data can be dropped (in this case it's a file)
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Queues clips for joining. Each file is checked against the rows already listed; a mismatch
    ''' in format or resolution asks before adding, and only when both match is the command line
    ''' length checked.
    ''' </summary>
    Private Sub lstvJoin_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstvJoin.DragDrop
        'A collection of "files" to import (come in the form of strings).
        Dim DroppedFiles() As String = e.Data.GetData(DataFormats.FileDrop)

        'Each reset
        Dim AddLine As String = String.Empty

        'Set busy with threading
        Me.Text = Application.ProductName & " " & Application.ProductVersion & " - 正在处理..."
        ' The title and status are reset only when the loop finishes.
        sStatusLabel.Text = "正在添加文件, 请稍候... "

        'This loops through all the files and adds those that are streamable to the join list.
        For i As Integer = 0 To DroppedFiles.Count - 1
            'Base building mp4box str
            AddLine = """" & AppPath & "tools\MP4Box.exe" & """"

            'First check how many items are currently on our list
            Dim NumberOfItemsInList As Integer = Me.lstJoinFile.Items.Count

            'Keep the interface responsive
            Application.DoEvents()

            'Get our file path
            Dim FilePath As String = DroppedFiles(i)

            'Get just the filename and extension
            Dim FileName As String = IO.Path.GetFileName(FilePath)
            Dim FileExt As String = IO.Path.GetExtension(FileName)
            'Remove the '.' from the extension
            FileExt = UCase(Replace(FileExt, ".", ""))

            'Check if the file exists
            If File.Exists(FilePath) = False Then
                MessageBox.Show("文件不存在.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            'Instantiate MediaInfo
            Dim FileMediaInfo As New MediaInfo

            'Open the file
            FileMediaInfo.Open(FilePath)

            'Get number of audio/video streams
            Dim num_audio As Integer = FileMediaInfo.Count_Get(StreamKind.Audio, UInteger.MaxValue)
            Dim num_video As Integer = FileMediaInfo.Count_Get(StreamKind.Visual, UInteger.MaxValue)

            'Message to display if unsupported file (text, audio/video)
            If num_audio <= 0 And num_video <= 0 Then
                FileMediaInfo.Close()
                MessageBox.Show("文件不包含音频或视频.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            'Populate mtFile structure
            mtVideoFile.FileName = FileName
            mtVideoFile.Format = FileMediaInfo.Get_(StreamKind.Visual, 0, "Format", InfoKind.Text, InfoKind.Name)

            If mtVideoFile.Format = "MPEG-4 Visual" Then
                mtVideoFile.Format = "XViD"
            End If

            mtVideoFile.Duration = FileMediaInfo.Get_(StreamKind.Visual, 0, "Duration/String", InfoKind.Text, InfoKind.Name)
            If mtVideoFile.Duration = String.Empty Then
                mtVideoFile.Duration = "Unknown"
            End If

            mtVideoFile.Width = FileMediaInfo.Get_(StreamKind.Visual, 0, "Width", InfoKind.Text, InfoKind.Name)
            mtVideoFile.Height = FileMediaInfo.Get_(StreamKind.Visual, 0, "Height", InfoKind.Text, InfoKind.Name)
            mtVideoFile.Resolution = mtVideoFile.Width & " x " & mtVideoFile.Height & " pixels"

            'ListView items
            Dim videoIt As New ListViewItem(mtVideoFile.FileName, 0)

            'Reset these checks
            Dim ResolutionCheck As Boolean = True
            Dim FormatCheck As Boolean = True

            ' Every row in the list is compared, those added from this same drop included.
            For x As Integer = 0 To NumberOfItemsInList - 1
                'Check if resolution matches previous files
                If Not lstJoinResolution.Items.Item(x) = mtVideoFile.Resolution Then
                    'Maybe still do the join? as MP4Box will put in black bars?
                    ResolutionCheck = False
                End If

                'Check if format matches previous files
                If Not lstJoinFormat.Items.Item(x) = mtVideoFile.Format Then
                    'Maybe still do the join? as the files wont play back because of codec ids or something
                    FormatCheck = False
                End If

                'Keep the interface responsive
                Application.DoEvents()
            Next

            ' A format mismatch takes precedence; when both differ only the format prompt is
            ' shown. Answering Yes to either prompt skips the length check below.
            If FormatCheck = False Then
                Dim ConfirmAnswer As DialogResult = MessageBox.Show("格式不匹配, 可能会发生错误." & vbCrLf & vbCrLf & "继续添加?", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If ConfirmAnswer <> Windows.Forms.DialogResult.Yes Then
                    FileMediaInfo.Close()
                    Exit Sub
                End If
            ElseIf ResolutionCheck = False Then
                Dim ConfirmAnswer As DialogResult = MessageBox.Show("分辨率不匹配, 可能会发生错误." & vbCrLf & vbCrLf & "继续添加?", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If ConfirmAnswer <> Windows.Forms.DialogResult.Yes Then
                    FileMediaInfo.Close()
                    Exit Sub
                End If
            Else
                'Conbine line 1, add all files to join existing list
                If lstJoinFile.Items.Count > 0 Then
                    'If 1 or more files in list are already listed then add them to the mux str
                    For x As Integer = 0 To lstJoinFile.Items.Count - 1
                        'add each line to the mp4box str
                        AddLine += " -cat " & """" & lstJoinFile.Items.Item(x) & """"c
                        'Keep the interface responsive
                        Application.DoEvents()
                    Next

                    'Add itag and Special case for forcing a new empty file creation filename
                    AddLine += " -itags tool=""" & Application.ProductName & " " & Application.ProductVersion & " <http://project-home.example>"" -new " & """" & SaveDLG.FileName & """"
                End If

                'Now check if length isn't reached
                If AddLine.Length >= 32600 Then
                    MessageBox.Show("已达到命令行的最大长度." & vbCrLf & vbCrLf & "合并当前列表并将完成的文件与剩余文件合并.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    FileMediaInfo.Close()
                    Exit Sub
                End If
            End If

            'ListView items
            videoIt.SubItems.Add(mtVideoFile.Format & " - " & mtVideoFile.Duration & " - " & mtVideoFile.Resolution)

            'listviews
            Me.lstvJoin.Items.Add(videoIt)
            ' These four Add calls must stay together so the index used by the mismatch checks
            ' matches across all join lists.
            Me.lstJoinFile.Items.Add(FilePath)
            Me.lstJoinFormat.Items.Add(mtVideoFile.Format)
            Me.lstJoinDuration.Items.Add(mtVideoFile.Duration)
            Me.lstJoinResolution.Items.Add(mtVideoFile.Resolution)

            'Close the mediafile
            FileMediaInfo.Close()
        Next

        'Return wait to normal
        Me.Text = Application.ProductName & " " & Application.ProductVersion
        sStatusLabel.Text = "就绪..."
    End Sub

    ''' <summary>
    ''' Same rule as the mux list: without the Copy effect the join list never receives DragDrop.
    ''' </summary>
    Private Sub lstvJoin_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstvJoin.DragEnter
        ' Make sure that the data can be dropped (in this case it's a file)
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
    End Sub
End Class
