' Handles the Join tab of the main form: choosing media files to concatenate, checking each one
' against the list with MediaInfo, reordering or removing entries, and then running MP4Box on them
' or adding the job to the queue. Each entry is stored at the same index in five places: a display
' row in lstvJoin and the parallel lists lstJoinFile, lstJoinFormat, lstJoinDuration and
' lstJoinResolution. The add, remove and clear handlers change all five together.
' lstvJoin_SelectedIndexChanged copies the list view's selection into the other lists, so the up
' and down buttons can read the chosen path from lstJoinFile. The output path comes from
' SaveDLG.FileName, set by btnJoinSave, and the finished command is read from CommandLine after
' CompileJoin has run.
Imports System.IO
Imports System.Threading
Imports My_MP4Box_GUI.MediaInfolib
Imports My_MP4Box_GUI.modShellAndWait
Imports System.IO.Path
Imports System.ComponentModel

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Join"

#Region "Join Toolbar"

    ''' <summary>
    ''' Adds each selected file only after it passes three checks: the file exists, it has at least
    ''' one audio or video stream, and its format and resolution match the files already listed (or
    ''' the user agrees to add it anyway).
    ''' </summary>
    Private Sub btnJoinAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJoinAdd.Click
        Dim i As Integer
        Dim result As DialogResult
        Dim MI_Join As MediaInfo
        Dim m_JoinString As String = String.Empty
        Dim sExt As String
        Dim sFileTest As String
        Dim sFiles As String

        OpenDLG.Title = "添加文件..."
        OpenDLG.FileName = String.Empty
        OpenDLG.Filter = "支持的文件|*.mp4;*.avi;*.mpg;*.mpeg;*.m4v;*.3gp;*.3g2|所有文件 (*.*)|*.*"
        OpenDLG.FilterIndex = 1
        OpenDLG.RestoreDirectory = True
        OpenDLG.Multiselect = True
        If OpenDLG.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.Text = Application.ProductName & " " & Application.ProductVersion & " - 正在处理..."
            sStatusLabel.Text = "正在添加文件, 请稍候... "
            ' Any Return inside this loop ends the whole handler, so files later in the selection
            ' are skipped while those already added in this pass stay in the list.
            For x As Integer = 0 To OpenDLG.FileNames.Count - 1
                ' The command string starts again from the MP4Box path for every file, so the
                ' length check below only ever measures the list as it stands before this file.
                m_JoinString = """" & AppPath & "tools\MP4Box.exe"""

                Application.DoEvents()

                sFiles = OpenDLG.FileNames(x)
                sFileTest = Path.GetFileName(sFiles)
                sExt = Path.GetExtension(sFileTest)
                sExt = UCase(Replace(sExt, ".", ""))

                If Not File.Exists(sFiles) Then
                    MessageBox.Show("文件不存在.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    OpenDLG.Multiselect = False
                    Me.Text = Application.ProductName & " " & Application.ProductVersion
                    sStatusLabel.Text = "就绪..."
                    Return
                Else

                    'Determine stream count for audio and video - if zero, cancel this loop and inform user
                    MI_Join = New MediaInfo
                    ' The file stays open in MediaInfo until each exit path below calls Close.
                    MI_Join.Open(sFiles)
                    Dim aCount As Integer = MI_Join.Count_Get(StreamKind.Audio)
                    Dim vCount As Integer = MI_Join.Count_Get(StreamKind.Visual)
                    ' A file is refused only when both counts are zero; an audio-only file (1
                    ' audio, 0 video) gets through this check.
                    If aCount <= 0 And vCount <= 0 Then
                        MI_Join.Close()
                        MessageBox.Show("文件不包含音频或视频.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        OpenDLG.Multiselect = False
                        Me.Text = Application.ProductName & " " & Application.ProductVersion
                        sStatusLabel.Text = "就绪..."
                        Return
                    End If

                    mtVideoFile.FileName = sFileTest
                    mtVideoFile.Format = MI_Join.Get_(StreamKind.Visual, 0, "Format", InfoKind.Text, InfoKind.Name)
                    ' The label "XViD" is what gets stored and compared, so two MPEG-4 Visual
                    ' files match each other under that name.
                    If mtVideoFile.Format = "MPEG-4 Visual" Then
                        mtVideoFile.Format = "XViD"
                    End If
                    mtVideoFile.Duration = MI_Join.Get_(StreamKind.Visual, 0, "Duration/String", InfoKind.Text, InfoKind.Name)
                    ' "Unknown" stands in for an empty duration, so the display text and the
                    ' duration list never hold an empty string.
                    If mtVideoFile.Duration = String.Empty Then
                        mtVideoFile.Duration = "Unknown"
                    End If
                    mtVideoFile.Width = MI_Join.Get_(StreamKind.Visual, 0, "Width", InfoKind.Text, InfoKind.Name)
                    mtVideoFile.Height = MI_Join.Get_(StreamKind.Visual, 0, "Height", InfoKind.Text, InfoKind.Name)
                    ' For a width of 640 and a height of 480 this gives "640 x 480 pixels", which
                    ' is the exact text compared in the loop below.
                    mtVideoFile.Resolution = mtVideoFile.Width & " x " & mtVideoFile.Height & " pixels"

                    ' Image index 0 from the list view's image list is used for every row.
                    Dim s As New Windows.Forms.ListViewItem(mtVideoFile.FileName, 0)
                    Dim bResolution As Boolean = True
                    Dim bFormat As Boolean = True

                    ' The new file is compared with every entry in the list, those added from
                    ' this same selection included.
                    For i = 0 To lstJoinFile.Items.Count - 1
                        ' A single mismatch at any index clears the flag, and the flag stays
                        ' cleared for the rest of the loop.
                        If Not lstJoinResolution.Items(i) = mtVideoFile.Resolution Then
                            bResolution = False
                        End If

                        If Not lstJoinFormat.Items(i) = mtVideoFile.Format Then
                            bFormat = False
                        End If
                        Application.DoEvents()
                    Next

                    ' Format is checked first, so when both format and resolution differ, only the
                    ' format question is asked.
                    If bFormat = False Then
                        result = MessageBox.Show("格式不匹配, 可能会发生错误." & vbNewLine & vbNewLine & "继续添加?", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                        If result = DialogResult.Yes Then
                            'continue
                        Else
                            MI_Join.Close()
                            OpenDLG.Multiselect = False
                            Me.Text = Application.ProductName & " " & Application.ProductVersion
                            sStatusLabel.Text = "就绪..."
                            Return
                        End If
                    ElseIf bResolution = False Then
                        result = MessageBox.Show("分辨率不匹配, 可能会发生错误." & vbNewLine & vbNewLine & "继续添加?", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                        If result = DialogResult.Yes Then
                            'continue
                        Else
                            MI_Join.Close()
                            OpenDLG.Multiselect = False
                            Me.Text = Application.ProductName & " " & Application.ProductVersion
                            sStatusLabel.Text = "就绪..."
                            Return

                        End If
                    Else

                        ' With an empty list there is nothing to concatenate, so the string stays
                        ' as the bare executable path.
                        If lstJoinFile.Items.Count > 0 Then
                            For j As Integer = 0 To lstJoinFile.Items.Count - 1
                                ' Quoting each path keeps file names that contain spaces as a
                                ' single argument; the file now being added is not part of this
                                ' string yet.
                                m_JoinString &= " -cat " & """" & lstJoinFile.Items(j) & """"
                                Application.DoEvents()
                            Next

                            'm_JoinString will be very long if many files are added. Set a check to see if the command line
                            'grows to near the MS-DOS limit of 32767 characters
                            m_JoinString &= " -itags tool=""" & Application.ProductName & " " & Application.ProductVersion & " <http://www.project-home.example>"" -new " & """" & SaveDLG.FileName & """"
                        End If

                        ' The 32600 threshold leaves some room below the 32767-character limit
                        ' mentioned above. It is checked only in this branch, where format and
                        ' resolution both matched; a file accepted through a mismatch prompt skips
                        ' it.
                        If m_JoinString.Length >= 32600 Then
                            MessageBox.Show("已达到命令行的最大长度." & vbNewLine & vbNewLine & "合并当前列表并将完成的文件与剩余文件合并.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            MI_Join.Close()
                            OpenDLG.Multiselect = False
                            Me.Text = Application.ProductName & " " & Application.ProductVersion
                            sStatusLabel.Text = "就绪..."
                            Return
                        End If
                    End If

                    ' The second column joins format, duration and resolution, for example "XViD -
                    ' Unknown - 640 x 480 pixels".
                    s.SubItems.Add(mtVideoFile.Format & " - " & mtVideoFile.Duration & " - " & mtVideoFile.Resolution)

                    ' These five adds run back to back, so the new file takes the same index in
                    ' the list view and in all four lists.
                    lstvJoin.Items.Add(s)
                    lstJoinFile.Items.Add(sFiles)
                    lstJoinFormat.Items.Add(mtVideoFile.Format)
                    lstJoinDuration.Items.Add(mtVideoFile.Duration)
                    lstJoinResolution.Items.Add(mtVideoFile.Resolution)
                    MI_Join.Close()
                End If
            Next
            ' Multiselect is turned off on every exit path, so other uses of OpenDLG get single
            ' selection unless they set it again.
            OpenDLG.Multiselect = False
            Me.Text = Application.ProductName & " " & Application.ProductVersion
            sStatusLabel.Text = "就绪..."
        End If
    End Sub

    ''' <summary>
    ''' Removes each selected row. The four lists are cut at the list view's first selected index
    ''' before the row itself goes, because once the row is removed that index no longer points to
    ''' it.
    ''' </summary>
    Private Sub btnJoinRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJoinRemove.Click
        Dim itm As ListViewItem
        For Each itm In lstvJoin.SelectedItems
            lstJoinFile.Items.RemoveAt(lstvJoin.SelectedIndices(0))
            lstJoinFormat.Items.RemoveAt(lstvJoin.SelectedIndices(0))
            lstJoinDuration.Items.RemoveAt(lstvJoin.SelectedIndices(0))
            lstJoinResolution.Items.RemoveAt(lstvJoin.SelectedIndices(0))
            itm.Remove()
        Next
    End Sub

    ''' <summary>
    ''' The output name is cleared as well, because the command built by CompileJoin and the queue
    ''' entry both take their output path from SaveDLG.FileName.
    ''' </summary>
    Private Sub btnJoinClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJoinClear.Click
        lstvJoin.Items.Clear()
        lstJoinFile.Items.Clear()
        lstJoinResolution.Items.Clear()
        lstJoinDuration.Items.Clear()
        lstJoinFormat.Items.Clear()
        SaveDLG.FileName = String.Empty
    End Sub

    ''' <summary>
    ''' Moves the selected row one place by swapping the contents of two rows rather than moving
    ''' ListViewItem objects, so the row objects keep their positions. It needs at least one
    ''' selected row, because it reads SelectedItems(0).
    ''' </summary>
    Private Sub MoveListViewItem(ByRef lv As ListView, ByVal moveUp As Boolean)
        Dim s As String
        Dim i As Integer
        Dim x As Integer
        Dim o As Object

        With lv
            ' Only the first selected row is moved, even when more than one is selected.
            x = .SelectedItems(0).Index

            If moveUp Then
                'Moving an item up the list
                If x = 0 Then
                    Exit Sub
                Else
                    ' Every column is exchanged with the row above, so the two rows trade their
                    ' full text.
                    For i = 0 To .Items(x).SubItems.Count - 1
                        ' Swap Sub-items
                        s = .Items(x - 1).SubItems(i).Text
                        o = .Items(x - 1).Tag
                        .Items(x - 1).Tag = .Items(x).Tag
                        .Items(x).Tag = o
                        .Items(x - 1).SubItems(i).Text = .Items(x).SubItems(i).Text
                        .Items(x).SubItems(i).Text = s
                    Next

                    ' Move focus to item that moved; the row it left is no longer selected
                    .Items(x).Selected = False
                    ' The selection moves with the content, so pressing the button again keeps
                    ' moving the same entry.
                    .Items(x - 1).Selected = True
                End If
            Else
                'Moving an item down the list
                If x = .Items.Count - 1 Then
                    Exit Sub
                Else
                    For i = 0 To .Items(x).SubItems.Count - 1
                        ' Swap Sub-items
                        s = .Items(x + 1).SubItems(i).Text
                        o = .Items(x + 1).Tag
                        .Items(x + 1).Tag = .Items(x).Tag
                        .Items(x).Tag = o
                        .Items(x + 1).SubItems(i).Text = .Items(x).SubItems(i).Text
                        .Items(x).SubItems(i).Text = s
                    Next
                    ' Move focus to item that moved; the row it left is no longer selected
                    .Items(x).Selected = False
                    .Items(x + 1).Selected = True
                End If
            End If
            ' Focus goes back to the list view so the new selection stays visible after the button
            ' click.
            .Refresh()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Moves the chosen path one place up in lstJoinFile and then mirrors the move in lstvJoin. The
    ''' chosen path is the one selected through lstvJoin_SelectedIndexChanged.
    ''' </summary>
    Private Sub btnJoinUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJoinUp.Click
        Dim pSelect As Object
        Dim pIndex As Integer

        pSelect = lstJoinFile.SelectedItem
        If Not pSelect Is Nothing Then
            ' IndexOf returns the first matching entry, so if the same path was added twice, the
            ' earlier copy is the one moved.
            pIndex = lstJoinFile.Items.IndexOf(pSelect)
            ' An index of 0 means the entry is already at the top, so neither list changes.
            If pIndex > 0 Then
                lstJoinFile.Items.RemoveAt(pIndex)
                pIndex -= 1
                ' Removing and then inserting one place earlier moves the entry; selecting it
                ' again keeps it chosen for the next click.
                lstJoinFile.Items.Insert(pIndex, pSelect)
                lstJoinFile.SelectedIndex = pIndex
                MoveListViewItem(lstvJoin, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of btnJoinUp_Click: moves the chosen path one place down in lstJoinFile and then
    ''' moves the matching lstvJoin row.
    ''' </summary>
    Private Sub btnJoinDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJoinDown.Click
        Dim pSelect As Object
        Dim pIndex As Integer

        pSelect = lstJoinFile.SelectedItem
        If Not pSelect Is Nothing Then
            pIndex = lstJoinFile.Items.IndexOf(pSelect)
            ' The last entry cannot move down, so both lists stay as they are.
            If pIndex < lstJoinFile.Items.Count - 1 Then
                lstJoinFile.Items.RemoveAt(pIndex)
                pIndex += 1
                lstJoinFile.Items.Insert(pIndex, pSelect)
                lstJoinFile.SelectedIndex = pIndex
                MoveListViewItem(lstvJoin, False)
            End If

        End If
    End Sub

    Private Sub lstvJoin_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstvJoin.SelectedIndexChanged
        Dim item As System.Windows.Forms.ListViewItem
        For Each item In lstvJoin.SelectedItems
            ' Every pass uses the same first selected index, so only that one position is selected
            ' in the four lists. When nothing is selected the loop body does not run and the lists
            ' keep their previous selection.
            lstJoinFile.SetSelected(lstvJoin.SelectedIndices(0), True)
            lstJoinFormat.SetSelected(lstvJoin.SelectedIndices(0), True)
            lstJoinDuration.SetSelected(lstvJoin.SelectedIndices(0), True)
            lstJoinResolution.SetSelected(lstvJoin.SelectedIndices(0), True)
        Next
    End Sub

    ''' <summary>
    ''' Runs the join straight away. With an empty list it shows a message; with exactly one file it
    ''' does nothing, because at least two are needed to concatenate.
    ''' </summary>
    Private Sub btnJoin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJoin.Click
        Dim count As Integer = lstJoinFile.Items.Count

        If count < 1 Then
            MessageBox.Show("没有要合并的.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If count > 1 Then
            ' CommandLine is read after this call, both for display and as the MP4Box arguments.
            CompileJoin()

            ' When the command-line menu item is checked, the command is only shown in a dialog
            ' and MP4Box is not started.
            If mnuCommandLine.Checked = True Then
                frmCommandLine.txtCommandLine.Text = CommandLine
                frmCommandLine.ShowDialog(Me)
            Else
                mtShellAndWait.bNoTerminate = False
                mtShellAndWait.sLogFile = msLogFile
                mtShellAndWait.sMP4BoxLogFile = msMP4boxLog
                mtShellAndWait.sCommand = """" & AppPath & "tools\MP4Box.exe"""
                mtShellAndWait.sArguments = CommandLine

                ' The second counter is reset before timeShell starts, so each job counts from
                ' zero.
                Seconds = 0
                timeShell.Enabled = True

                BackgroundWorker1.RunWorkerAsync() 'Start conversion

                'Do not continue until the background conversion has finished
                While BackgroundWorker1.IsBusy = True
                    ' DoEvents keeps the window responsive while this handler waits for the
                    ' background worker to finish.
                    Application.DoEvents()
                End While

                ' The command is cleared only after the worker has finished, so it cannot change
                ' while MP4Box is still using it.
                CommandLine = String.Empty
            End If

        End If
    End Sub

    ''' <summary>
    ''' Picks the output file. The chosen path stays in SaveDLG.FileName, where the add handler,
    ''' CompileJoin and the queue handler read it, and it is also shown in txtOutput.
    ''' </summary>
    Private Sub btnJoinSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJoinSave.Click
        SaveDLG.Title = "输出到..."
        ' The name is cleared first so the dialog opens without the previous output name.
        SaveDLG.FileName = String.Empty
        SaveDLG.Filter = "MP4 (*.mp4)|*.mp4|3GP (*.3gp)|*.3gp|3G2 (*.3g2)|*.3g2"
        SaveDLG.FilterIndex = 1
        ' With RestoreDirectory off, the folder chosen here stays the current directory after the
        ' dialog closes.
        SaveDLG.RestoreDirectory = False
        If SaveDLG.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                txtOutput.Text = SaveDLG.FileName
            Catch Ex As Exception
                MessageBox.Show("无法打开文件进行写入. 原始错误: " & Ex.Message, Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Finally
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Queues the join instead of running it. An empty list is refused, a single file needs
    ''' confirmation, and two or more files are queued without a question.
    ''' </summary>
    Private Sub btnJoinQueue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJoinQueue.Click
        Dim result As DialogResult
        Dim count As Integer = lstJoinFile.Items.Count

        If count <= 1 Then
            If count = 1 Then
                result = MessageBox.Show("要添加仅包含一个流的工作?", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If result <> DialogResult.Yes Then
                    Exit Sub
                End If
            Else
                MessageBox.Show("没有要合并的.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        End If

        CompileJoin()
        ' The four lists on frmQueue are kept parallel by adding exactly one entry to each for
        ' this job.
        frmQueue.lstJobType.Items.Add("合并")
        frmQueue.lstCommandLine.Items.Add(CommandLine)
        frmQueue.lstOutputfile.Items.Add(SaveDLG.FileName)
        frmQueue.lstStatus.Items.Add("就绪")
        ' The queue row shows the job type, the output file and the status, in that column order.
        Dim qItem As New ListViewItem("合并")
        qItem.SubItems.Add(SaveDLG.FileName)
        qItem.SubItems.Add("就绪")
        frmQueue.lstQueue.Items.Add(qItem)
        ' Once the job is queued, the output name, all five lists and the command are cleared so
        ' the next join starts empty.
        SaveDLG.FileName = String.Empty
        frmQueue.Show()
        lstvJoin.Items.Clear()
        lstJoinDuration.Items.Clear()
        lstJoinFile.Items.Clear()
        lstJoinResolution.Items.Clear()
        lstJoinFormat.Items.Clear()
        CommandLine = String.Empty

    End Sub

#End Region

#End Region

End Class
