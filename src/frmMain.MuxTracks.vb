' Queues input files for muxing: each chosen file is probed with MediaInfo, classified as video,
' audio, subtitle or chapter input, and added as one row. Every accepted file adds one row to the
' lstvMux list view and one entry to each of lstFile, lstFPS, lstDelay, lstTitle and lstLang, so
' the same index describes the same track in all six lists. A video file is accepted only while
' nothing is queued, and audio and subtitle files only once something is. Removal deletes the same
' index from all six lists so they stay aligned.
Imports System.IO
Imports System.IO.Path

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Events"
    ''' <summary>
    ''' Shows the open dialog, reads the stream counts of the chosen file, and picks one branch.
    ''' Video wins over audio, audio over subtitle extensions, and those over chapter extensions.
    ''' Each early exit closes MediaInfo before returning and adds nothing to any list.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim ResultAudio As Integer = 0
        Dim ResultVideo As Integer = 0
        Dim ResultText As Integer = 0
        Dim MyVideo As MediaInfo

        ' Number of files already queued. Zero allows a video file; anything above zero allows
        ' audio and subtitles and refuses a second video.
        Dim TotalTasks As Integer = lstFile.Items.Count()
        OpenDLG.Title = "添加文件..."
        OpenDLG.FileName = String.Empty
        OpenDLG.Filter = "支持的文件|*.idx;*.srt;*.ttxt;*.264;*.aac;*.h264;*.cmp;*.ac3;*.ac3;*.mp3;*.m4a;*.m4v;*.m1v;*.m2v;*.263;*.h263;*.26l;*.h26l;*.avi;*.mp4;*.m2t;*.ts;*.mpg;*.mpeg;*.vob;*.vcd;*.svcd;*.qcp;*.ogg;*.ogm;*.xml;*.txt;*.amr;*awb;*.evc;*.smv|所有文件 (*.*)|*.*"
        OpenDLG.FilterIndex = 1
        OpenDLG.RestoreDirectory = True

        If OpenDLG.ShowDialog() = Windows.Forms.DialogResult.OK Then


            Dim oFName As String = OpenDLG.FileName
            ' Only the bare file name is shown in the rows, while lstFile receives the full path.
            Dim oFootName As String = GetFileName(oFName)
            ' GetExtension keeps the leading dot, and Replace removes it, so "C:\v\movie.en.idx"
            ' gives "idx". Only the subtitle and chapter branches test this value.
            Dim outExt As String = GetExtension(oFootName)
            outExt = Replace(outExt, ".", "")

            MyVideo = New MediaInfo
            MyVideo.Open(oFName)
            ' UInteger.MaxValue as the stream number asks MediaInfo how many streams of that kind
            ' the file holds.
            ResultAudio = MyVideo.Count_Get(StreamKind.Audio, UInteger.MaxValue)
            ResultVideo = MyVideo.Count_Get(StreamKind.Visual, UInteger.MaxValue)
            ResultText = MyVideo.Count_Get(StreamKind.Text, UInteger.MaxValue)

            ' A file with any video stream lands here or in the next branch, even if it also has
            ' audio, so its audio never gets a row of its own.
            If ResultVideo > 0 And TotalTasks > 0 Then
                MessageBox.Show("混合时仅支持一个视频流." _
                            & Constants.vbNewLine _
                            & Constants.vbNewLine _
                            & "通过合并标签支持合并连接.",
                            "" _
                            & System.Windows.Forms.Application.ProductName _
                            & " " _
                            & System.Windows.Forms.Application.ProductVersion,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
                MyVideo.Close()
                Exit Sub
            ElseIf ResultVideo > 0 Then
                mtVideoFile.FileName = oFootName
                ' Stream 0 is the only video stream read. Later files are refused, so the list
                ' never holds a second video track.
                mtVideoFile.Format = MyVideo.Get_(StreamKind.Visual, 0, "Format", InfoKind.Text, InfoKind.Name)
                If mtVideoFile.Format = "MPEG-4 Visual" Then
                    mtVideoFile.Format = "XViD"
                End If
                ' Each field that MediaInfo leaves empty is replaced with "Unknown", so the joined
                ' description never shows two separators side by side.
                mtVideoFile.FormatInfo = MyVideo.Get_(StreamKind.Visual, 0, "Format/Info", InfoKind.Text, InfoKind.Name)
                If mtVideoFile.FormatInfo = String.Empty Then
                    mtVideoFile.FormatInfo = "Unknown"
                End If
                mtVideoFile.FormatProfile = MyVideo.Get_(StreamKind.Visual, 0, "Codec_Profile", InfoKind.Text, InfoKind.Name)
                If mtVideoFile.FormatProfile = String.Empty Then
                    mtVideoFile.FormatProfile = "Unknown"
                End If
                mtVideoFile.Duration = MyVideo.Get_(StreamKind.Visual, 0, "Duration/String", InfoKind.Text, InfoKind.Name)
                If mtVideoFile.Duration = String.Empty Then
                    mtVideoFile.Duration = "Unknown"
                End If
                mtVideoFile.FrameRate = MyVideo.Get_(StreamKind.Visual, 0, "FrameRate", InfoKind.Text, InfoKind.Name)
                If mtVideoFile.FrameRate = String.Empty Then
                    mtVideoFile.FrameRate = "Unknown"
                End If
                mtVideoFile.BitRate = MyVideo.Get_(StreamKind.Visual, 0, "BitRate/String", InfoKind.Text, InfoKind.Name)
                If mtVideoFile.BitRate = String.Empty Then
                    mtVideoFile.BitRate = "Unknown"
                End If
                mtVideoFile.Width = MyVideo.Get_(StreamKind.Visual, 0, "Width", InfoKind.Text, InfoKind.Name)
                mtVideoFile.Height = MyVideo.Get_(StreamKind.Visual, 0, "Height", InfoKind.Text, InfoKind.Name)
                ' For example, width 1920 and height 1080 give "1920 x 1080 pixels".
                mtVideoFile.Resolution = mtVideoFile.Width & " x " & mtVideoFile.Height & " pixels"

                Dim NewLvItem_Video As New ListViewItem(mtVideoFile.FileName, 0)
                NewLvItem_Video.SubItems.Add(mtVideoFile.Format _
                            & " - " _
                            & mtVideoFile.FormatInfo _
                            & " - " _
                            & mtVideoFile.FormatProfile _
                            & " - " _
                            & mtVideoFile.Duration _
                            & " - " _
                            & mtVideoFile.BitRate _
                            & " - " _
                            & mtVideoFile.FrameRate _
                            & " Fps - " _
                            & mtVideoFile.Resolution)
                lstvMux.Items.Add(NewLvItem_Video)
                lstFile.Items.Add(OpenDLG.FileName)
                ' lstFPS keeps "NULL" where no rate is known, the same marker that every non-video
                ' row stores.
                If mtVideoFile.FrameRate = "Unknown" Then
                    lstFPS.Items.Add("NULL")
                Else
                    lstFPS.Items.Add(mtVideoFile.FrameRate)
                End If
                ' Every new track starts with a delay of zero. The delay scroll bar changes it
                ' later.
                lstDelay.Items.Add("0")
                ' Subtitle and chapter files read the same field from Visual stream 0, audio files
                ' from their audio stream. When it comes back empty, the file name is the title.
                If MyVideo.Get_(StreamKind.Visual, 0, "Title", InfoKind.Text, InfoKind.Name) = "" Then
                    lstTitle.Items.Add(oFootName)
                Else
                    lstTitle.Items.Add(MyVideo.Get_(StreamKind.Visual, 0, "Title", InfoKind.Text, InfoKind.Name))
                End If
                lstLang.Items.Add("Unknown")
            ElseIf ResultAudio > 0 And ResultVideo < 1 Then
                ' Audio is refused while the queue is empty.
                If TotalTasks = 0 Then
                    MessageBox.Show("首先添加视频流.",
                        "" _
                        & System.Windows.Forms.Application.ProductName _
                        & " " _
                        & System.Windows.Forms.Application.ProductVersion,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
                    MyVideo.Close()
                    Exit Sub
                End If
                mtAudioFile.FileName = oFootName
                ' MediaInfo's "MPEG Audio" label is shown as "MP3".
                mtAudioFile.Format = MyVideo.Get_(StreamKind.Audio, 0, "Format", InfoKind.Text, InfoKind.Name)
                If mtAudioFile.Format = "MPEG Audio" Then
                    mtAudioFile.Format = "MP3"
                End If
                mtAudioFile.Duration = MyVideo.Get_(StreamKind.Audio, 0, "Duration/String", InfoKind.Text, InfoKind.Name)
                If mtAudioFile.Duration = String.Empty Then
                    mtAudioFile.Duration = "Unkown"
                End If
                mtAudioFile.BitRate = MyVideo.Get_(StreamKind.Audio, 0, "BitRate/String", InfoKind.Text, InfoKind.Name)
                If mtAudioFile.BitRate = String.Empty Then
                    mtAudioFile.BitRate = "Uknown"
                End If
                mtAudioFile.Channels = MyVideo.Get_(StreamKind.Audio, 0, "Channel(s)/String", InfoKind.Text, InfoKind.Name)
                If mtAudioFile.Channels = String.Empty Then
                    mtAudioFile.Channels = "Uknown"
                End If
                mtAudioFile.SamplingRate = MyVideo.Get_(StreamKind.Audio, 0, "SamplingRate/String", InfoKind.Text, InfoKind.Name)
                If mtAudioFile.SamplingRate = String.Empty Then
                    mtAudioFile.SamplingRate = "Uknown"
                End If
                ' The language falls back from the String2 form to the String3 form of the same
                ' field, then to "Unknown". The result is stored both in the row data and in
                ' lstLang.
                mtAudioFile.Language = MyVideo.Get_(StreamKind.Audio, 0, "Language/String2", InfoKind.Text, InfoKind.Name)
                If mtAudioFile.Language = String.Empty Then
                    mtAudioFile.Language = MyVideo.Get_(StreamKind.Audio, 0, "Language/String3", InfoKind.Text, InfoKind.Name)
                End If
                If mtAudioFile.Language = String.Empty Then
                    mtAudioFile.Language = "Unknown"
                End If

                Dim NewLvItem_Audio As New ListViewItem(mtAudioFile.FileName, 0)
                NewLvItem_Audio.SubItems.Add(mtAudioFile.Format _
                            & " - " _
                            & mtAudioFile.Duration _
                            & " - " _
                            & mtAudioFile.BitRate _
                            & " - " _
                            & mtAudioFile.Channels _
                            & " - " _
                            & mtAudioFile.SamplingRate)
                lstvMux.Items.Add(NewLvItem_Audio)
                lstFile.Items.Add(OpenDLG.FileName)
                'to workaround a shell2 bug
                lstFPS.Items.Add("NULL")

                lstDelay.Items.Add("0")
                If MyVideo.Get_(StreamKind.Audio, 0, "Title", InfoKind.Text, InfoKind.Name) = "" Then
                    lstTitle.Items.Add(oFootName)
                Else
                    lstTitle.Items.Add(MyVideo.Get_(StreamKind.Audio, 0, "Title", InfoKind.Text, InfoKind.Name))
                End If
                lstLang.Items.Add(mtAudioFile.Language)
            ElseIf UCase(outExt) = "SRT" Or UCase(outExt) = "IDX" Or UCase(outExt) = "TTXT" Then
                If TotalTasks < 1 Then
                    MessageBox.Show("首先添加视频流.",
                        "" _
                        & System.Windows.Forms.Application.ProductName _
                        & " " _
                        & System.Windows.Forms.Application.ProductVersion,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
                    MyVideo.Close()
                    Exit Sub
                End If
                mtTextFile.FileName = oFootName
                ' Language follows the same fallback as audio: String2, then String3, then
                ' "Unknown".
                mtTextFile.Format = MyVideo.Get_(StreamKind.Text, 0, "Format", InfoKind.Text, InfoKind.Name)
                mtTextFile.Language = MyVideo.Get_(StreamKind.Text, 0, "Language/String2", InfoKind.Text, InfoKind.Name)
                If mtTextFile.Language = String.Empty Then
                    mtTextFile.Language = MyVideo.Get_(StreamKind.Text, 0, "Language/String3", InfoKind.Text, InfoKind.Name)
                End If
                If mtTextFile.Language = String.Empty Then
                    mtTextFile.Language = "Unknown"
                End If
                ' An RLE stream makes the user load the IDX file instead, and nothing is queued.
                If mtTextFile.Format = "RLE" Then 'Vobsub demuxed from DVD. Fake entry
                    MessageBox.Show("加载 IDX 文件而不是子文件.",
                        "" _
                        & System.Windows.Forms.Application.ProductName _
                        & " " _
                        & System.Windows.Forms.Application.ProductVersion,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
                    MyVideo.Close()
                    Exit Sub
                End If
                If UCase(outExt) = "SRT" Then
                    mtTextFile.Format = "SRT"
                    mtTextFile.StreamType = "SubRip OCR 字幕"
                ElseIf UCase(outExt) = "IDX" Then
                    ' tmpSub is the full path minus its last four characters, the ".idx". Any dot
                    ' left anywhere in it, in a folder name or in the base name, makes InStr
                    ' nonzero and so triggers the copy. "C:\v\movie.en.idx" is copied, while
                    ' "C:\v\movie.idx" keeps its original path.
                    Dim i As Integer = Len(oFName) - 4
                    Dim tmpSub As String = Strings.Left(oFName, i)
                    If InStr(tmpSub, ".") Then
                        'move IDX file to temp dir
                        Try
                            ' Every dot in the file name becomes an underscore and ".idx" is
                            ' appended. So "movie.en.idx" is copied, over an earlier copy, as
                            ' "movie_en_idx.idx" in the temp folder, and its companion as
                            ' "movie_en_idx.sub".
                            oFName = System.IO.Path.GetTempPath() & Replace(oFootName, ".", "_") & ".idx"
                            File.Copy(OpenDLG.FileName, oFName, True)
                            ' This path is built from the temp copy's name, so it ends in ".sub"
                            ' next to the copied ".idx".
                            Dim tmpFilename As String = Replace(oFName, ".idx", ".sub")
                            If File.Exists(tmpFilename) = False Then
                                ' The text comparison lets an upper-case ".IDX" in the original
                                ' path also be swapped for ".sub" to find the companion file.
                                File.Copy(Replace(OpenDLG.FileName, ".idx", ".sub", , , CompareMethod.Text), tmpFilename)
                            End If
                        Catch ex As Exception
                            MessageBox.Show("创建临时文件时出错." _
                                & Constants.vbNewLine _
                                & Constants.vbNewLine _
                                & "原始错误: " _
                                & "" _
                                & ex.Message,
                                "" _
                                & System.Windows.Forms.Application.ProductName _
                                & " " _
                                & System.Windows.Forms.Application.ProductVersion,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
                            ' Without both copies there is nothing to mux, so no row is added.
                            MyVideo.Close()
                            Exit Sub
                        End Try
                    End If
                    ' This label applies both to copied IDX files and to those used in place.
                    mtTextFile.Format = "IDX/SUB"
                    mtTextFile.StreamType = "Vobsub DVD 字幕"
                Else
                    MessageBox.Show("无法识别流.",
                        "" _
                        & System.Windows.Forms.Application.ProductName _
                        & " " _
                        & System.Windows.Forms.Application.ProductVersion,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
                    MyVideo.Close()
                    Exit Sub
                End If

                Dim NewLvItem_Text As New ListViewItem(mtTextFile.FileName, 0)
                NewLvItem_Text.SubItems.Add(mtTextFile.Format _
                            & " - " _
                            & mtTextFile.StreamType)
                lstvMux.Items.Add(NewLvItem_Text)
                ' oFName holds the temp copy's path when the copy was made, so that copy, not the
                ' original, is what gets queued.
                lstFile.Items.Add(oFName)
                lstFPS.Items.Add("NULL")
                lstDelay.Items.Add("0")
                If MyVideo.Get_(StreamKind.Visual, 0, "Title", InfoKind.Text, InfoKind.Name) = "" Then
                    lstTitle.Items.Add(oFootName)
                Else
                    lstTitle.Items.Add(MyVideo.Get_(StreamKind.Visual, 0, "Title", InfoKind.Text, InfoKind.Name))
                End If
                lstLang.Items.Add(mtTextFile.Language)
            ElseIf UCase(outExt) = "XML" Or UCase(outExt) = "OGG" Or UCase(outExt) = "OGM" Or UCase(outExt) = "TXT" Or UCase(outExt) = "TTXT" Then
                mtChapterFile.FileName = oFootName
                mtChapterFile.Format = MyVideo.Get_(StreamKind.Text, 0, "Format", InfoKind.Text, InfoKind.Name)
                mtChapterFile.Language = MyVideo.Get_(StreamKind.Text, 0, "Language/String2", InfoKind.Text, InfoKind.Name)
                If mtChapterFile.Language = String.Empty Then
                    mtChapterFile.Language = MyVideo.Get_(StreamKind.Text, 0, "Language/String3", InfoKind.Text, InfoKind.Name)
                End If
                If mtChapterFile.Language = String.Empty Then
                    mtChapterFile.Language = "Unknown"
                End If
                mtChapterFile.Format = "Chap"
                mtChapterFile.StreamType = "章节文件"

                Dim NewLvItem_Chapters As New ListViewItem(mtChapterFile.FileName, 0)
                NewLvItem_Chapters.SubItems.Add(mtChapterFile.Format _
                            & " - " _
                            & mtChapterFile.StreamType)
                lstvMux.Items.Add(NewLvItem_Chapters)
                lstFile.Items.Add(oFName)
                lstFPS.Items.Add("NULL")
                lstDelay.Items.Add("0")
                If MyVideo.Get_(StreamKind.Visual, 0, "Title", InfoKind.Text, InfoKind.Name) = "" Then
                    lstTitle.Items.Add(oFootName)
                Else
                    lstTitle.Items.Add(MyVideo.Get_(StreamKind.Visual, 0, "Title", InfoKind.Text, InfoKind.Name))
                End If
                lstLang.Items.Add(mtChapterFile.Language)
            Else
                ' No branch matched, so nothing is added. MediaInfo is closed just below.
                MessageBox.Show("文件不包含已知的音频, 视频, 字幕或章节流.",
                        "" _
                        & System.Windows.Forms.Application.ProductName _
                        & " " _
                        & System.Windows.Forms.Application.ProductVersion,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
            End If
            ' The normal paths of all four branches, and the no-match path, close the file here.
            ' The early exits closed it themselves.
            MyVideo.Close()
        End If

    End Sub

    ''' <summary>
    ''' Removes the selected rows together with the entries at the same index in the five parallel
    ''' lists. The first row cannot be removed.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        ' Errors raised below, for example reading SelectedIndices(0) with nothing selected, are
        ' ignored and the next statement runs.
        On Error Resume Next
        ' Row 0 is the first queued entry, normally the video track. Selecting it cancels the
        ' whole removal, even if other rows are selected as well.
        If lstvMux.SelectedIndices(0) = 0 Then
            MessageBox.Show("使用清除选择不同的视频轨道." _
                 & Constants.vbNewLine _
                 & Constants.vbNewLine,
                 "" _
                 & System.Windows.Forms.Application.ProductName _
                 & " " _
                 & System.Windows.Forms.Application.ProductVersion,
                 MessageBoxButtons.OK,
                 MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim item1 As ListViewItem
        For Each item1 In lstvMux.SelectedItems
            ' The five parallel entries are removed before item1.Remove, while SelectedIndices(0)
            ' still points at the row being handled. Once the row is removed it leaves the
            ' selection, so the next pass reads the next selected index. Removing two selected
            ' rows at indices 2 and 4 therefore takes index 2 from every list, then index 3, which
            ' holds what was at 4.
            lstFile.Items.RemoveAt(lstvMux.SelectedIndices(0))
            lstFPS.Items.RemoveAt(lstvMux.SelectedIndices(0))
            lstDelay.Items.RemoveAt(lstvMux.SelectedIndices(0))
            lstLang.Items.RemoveAt(lstvMux.SelectedIndices(0))
            lstTitle.Items.RemoveAt(lstvMux.SelectedIndices(0))
            item1.Remove()
        Next
        ' The delay control is reset to zero and its label rewritten, for example "延迟选择轨道 0毫秒", so
        ' it no longer shows the delay of a removed track.
        scrollbDelay.Value = 0
        lblDelay.Text = "延迟选择轨道 " & scrollbDelay.Value & "毫秒"
    End Sub

#End Region

End Class
