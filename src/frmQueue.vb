' Runs a queue of command-line jobs and keeps it as five lists in step by index: the visible
' lstQueue rows and the hidden job-type, command-line, output-file and status lists. Start feeds
' each unfinished job's arguments into the shared mtShellAndWait record and runs ShellAndWait on
' BackgroundWorker1, waiting on the UI thread until it ends. Pause, Abort and the timer reach the
' running job only through flags and fields in modShellAndWait. Save and Open store the queue as
' pipe-delimited text lines.
Imports System.IO
Imports System.ComponentModel

Public Class frmQueue

    ''' <summary>
    ''' Closing the window unchecks the main form's menu item for it.
    ''' </summary>
    Private Sub frmQueue_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMain.mnuQueue.Checked = False
    End Sub

    Private Sub frmQueue_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A location of (0, 0) counts as no saved position, so the window is placed under the main
        ' form, aligned to its left edge.
        Dim ptQueue As Point = Me.Location

        If ptQueue.X = 0 And ptQueue.Y = 0 Then
            Me.Top = frmMain.Top + frmMain.Height
            Me.Left = frmMain.Left
        End If

        ' Mono does not hold a window to its MinimumSize, so a smaller saved size, such as the
        ' unsaved (0, 0), is raised to it here.
        Me.Size = New Size(Math.Max(Me.Width, Me.MinimumSize.Width), Math.Max(Me.Height, Me.MinimumSize.Height))

        ' The buttons follow whether a job is already running, so reopening the window during a
        ' run still offers Pause and Abort.
        If modShellAndWait.Shelled Then
            btnStart.Enabled = False
            btnPause.Enabled = True
            btnAbort.Enabled = True
        Else
            btnStart.Enabled = True
            btnPause.Enabled = False
            btnAbort.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' All five lists are cleared together, since every other method pairs them by index.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        lstStatus.Items.Clear()
        lstCommandLine.Items.Clear()
        lstOutputfile.Items.Clear()
        lstJobType.Items.Clear()
        lstQueue.Items.Clear()
    End Sub

    ''' <summary>
    ''' Index i2 walks the status list, and any row not marked Complete is run. The outer loop
    ''' repeats while rows were added during a pass: with 3 jobs and 1 added, the count 4 exceeds i
    ''' = 3, so a second pass runs, skipping the 3 completed rows.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click

        Dim i As Integer = lstStatus.Items.Count
        Dim i2 As Integer = 0
        Dim sStatus As String = String.Empty

        ' From here a failing statement, such as a row index no longer present, is passed over and
        ' execution goes on with the next one.
        On Error Resume Next

        ' Clearing the flag lets this Start resume a paused queue.
        modShellAndWait.bPaused = False
        Do

            i = lstStatus.Items.Count
            If i > 0 Then
                btnStart.Enabled = False
                For i2 = 0 To i - 1
                    Application.DoEvents()
                    ' Paused, the queue waits here before its next job. The Start that ends the
                    ' pause runs the list from there, and closing the window ends the wait.
                    If modShellAndWait.bPaused Then
                        Do While modShellAndWait.bPaused And Not IsDisposed
                            Application.DoEvents()
                        Loop
                        Exit Sub
                    End If
                    ' Only the exact text Complete is skipped, so rows marked ready, error or
                    ' aborted all run again.
                    sStatus = lstStatus.Items(i2)
                    If sStatus = "Complete" Then
                    Else
                        'Update column 3 for the item in this list with the current status and also the status field
                        lstStatus.Items.Item(i2) = "正在处理"
                        lstQueue.Items.Item(i2).SubItems(2).Text = "正在处理"
                        btnStart.Enabled = False
                        btnPause.Enabled = True
                        btnAbort.Enabled = True
                        btnOpen.Enabled = False
                        btnRemove.Enabled = False
                        btnClear.Enabled = False
                        ' Shelled tells the timer, Abort and a newly opened window that a job is
                        ' running.
                        modShellAndWait.Shelled = True
                        ' These fields must be set before RunWorkerAsync, because ShellAndWait
                        ' reads the same record on the worker thread.
                        modShellAndWait.mtShellAndWait.bNoTerminate = False
                        modShellAndWait.mtShellAndWait.sLogFile = modShellAndWait.msLogFile
                        modShellAndWait.mtShellAndWait.sMP4BoxLogFile = modShellAndWait.msMP4boxLog
                        modShellAndWait.mtShellAndWait.sCommand = modShellAndWait.MP4BoxAndPath
                        modShellAndWait.mtShellAndWait.sArguments = lstCommandLine.Items.Item(i2)
                        ' The timer shows the job's progress in the status label until Shelled
                        ' turns false.
                        timeShell.Enabled = True
                        BackgroundWorker1.RunWorkerAsync()
                        ' Waiting with DoEvents keeps the window responsive, so Pause, Abort and
                        ' jobs added during the run are handled before this job returns; Remove and
                        ' Clear wait for its end, since its status is written to its row.
                        Do While BackgroundWorker1.IsBusy
                            Application.DoEvents()
                        Loop

                        btnOpen.Enabled = True
                        btnRemove.Enabled = True
                        btnClear.Enabled = True
                        btnStart.Enabled = True
                        btnPause.Enabled = False
                        btnAbort.Enabled = False

                        ' bTerminated marks an aborted job; otherwise the log text decides, and
                        ' InStr returns a nonzero position when either error word appears anywhere
                        ' in it.
                        If Not modShellAndWait.mtShellAndWait.bTerminated Then
                            If InStr(modShellAndWait.sMp4boxLog, "错误") Or InStr(modShellAndWait.sMp4boxLog, "error") Then
                                lstStatus.Items.Item(i2) = "错误"
                                lstQueue.Items.Item(i2).SubItems(2).Text = "错误"
                            Else
                                lstStatus.Items.Item(i2) = "Complete"
                                lstQueue.Items.Item(i2).SubItems(2).Text = "Complete"
                            End If
                        Else
                            ' The abort leaves the rest of this pass unrun and clears Shelled so
                            ' the timer resets its labels.
                            lstStatus.Items.Item(i2) = "已中止"
                            lstQueue.Items.Item(i2).SubItems(2).Text = "已中止"
                            modShellAndWait.Shelled = False
                            Exit For
                        End If
                    End If
                    Application.DoEvents()
                Next
            Else
                ' An empty list jumps straight to done, so Start is not re-enabled here.
                GoTo done
            End If
        Loop While lstStatus.Items.Count > i
        btnStart.Enabled = True
done:
        ' Both ways out of the loop end by clearing Shelled.
        modShellAndWait.Shelled = False
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim i As Integer
        Dim s2Write As String = String.Empty
        Dim sFileLocation As String = String.Empty

        ' The row count is taken from the status list alone; the other lists are expected to be
        ' the same length.
        Dim qItemsToWrite As Integer = lstStatus.Items.Count

        If qItemsToWrite < 1 Then
            MessageBox.Show("没有可保存的.", Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        SaveFile.Title = "保存工作列表..."
        SaveFile.FileName = String.Empty
        SaveFile.Filter = "My MP4Box GUI 工作列表 (*.mgl)|*.mgl"
        SaveFile.FilterIndex = 1
        SaveFile.RestoreDirectory = False

        If SaveFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                sFileLocation = SaveFile.FileName
                If sFileLocation IsNot Nothing Then
                    Using outputFile As StreamWriter = File.CreateText(sFileLocation)
                        For i = 0 To qItemsToWrite - 1
                            ' Each line is type|command|output|status, and the status is always
                            ' written as ready, so a reopened list runs every job again.
                            s2Write = lstJobType.Items(i) & "|" & lstCommandLine.Items(i) & "|" & lstOutputfile.Items(i) & "|" & "就绪"
                            outputFile.WriteLine(s2Write)
                            Application.DoEvents()
                        Next
                        s2Write = String.Empty
                    End Using
                End If
            Catch ex As Exception
                MessageBox.Show("无法打开文件进行写入. 原始错误: " & ex.Message, Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End Try
        End If
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        Dim i As Integer = lstStatus.Items.Count
        Dim sDelimiter() As Char = {"|"c}
        Dim sLine As String
        Dim sSplitLine() As String

        OpenFile.Title = "打开工作列表..."
        OpenFile.FileName = String.Empty
        OpenFile.Filter = "My MP4Box GUI 工作列表 (*.mgl)|*.mgl"
        OpenFile.FilterIndex = 1
        OpenFile.RestoreDirectory = False

        If OpenFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim lvItem As ListViewItem

            ' Redraw is suspended while rows are added; EndUpdate sits after the Try block so it
            ' also runs when reading fails.
            lstQueue.BeginUpdate()
            Try
                Using sr As StreamReader = New StreamReader(OpenFile.FileName)
                    Do
                        sLine = sr.ReadLine
                        ' At end of file ReadLine returns Nothing, which VB compares equal to
                        ' String.Empty, so reading stops there or at the first blank line.
                        If sLine = String.Empty Then
                            Exit Do
                        End If

                        ' Every field is read before any list changes, so a line with fewer than
                        ' four fields throws into the Catch without adding anything for itself;
                        ' rows from earlier lines stay.
                        sSplitLine = sLine.Split(sDelimiter)

                        lvItem = New ListViewItem(sSplitLine(0))
                        ' The visible row shows type, output file and status, while the command
                        ' line is kept only in the hidden list.
                        lvItem.SubItems.Add(sSplitLine(2))
                        lvItem.SubItems.Add(sSplitLine(3))
                        lstJobType.Items.Add(sSplitLine(0))
                        lstCommandLine.Items.Add(sSplitLine(1))
                        lstOutputfile.Items.Add(sSplitLine(2))
                        lstStatus.Items.Add(sSplitLine(3))
                        lstQueue.Items.Add(lvItem)

                        sSplitLine = Nothing
                        lvItem = Nothing
                    Loop
                End Using
            Catch ex As Exception
                MessageBox.Show("无法打开文件进行读取. 原始错误: " & ex.Message, Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End Try
            lstQueue.EndUpdate()
        End If
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim selectedRecord As System.Windows.Forms.ListViewItem
        ' For each selected row, the hidden entries are removed at the first selected index before
        ' the row itself goes, which keeps the hidden lists aligned with lstQueue.
        For Each selectedRecord In lstQueue.SelectedItems
            lstCommandLine.Items.RemoveAt(lstQueue.SelectedIndices.Item(0))
            lstJobType.Items.RemoveAt(lstQueue.SelectedIndices.Item(0))
            lstOutputfile.Items.RemoveAt(lstQueue.SelectedIndices.Item(0))
            lstStatus.Items.RemoveAt(lstQueue.SelectedIndices.Item(0))
            selectedRecord.Remove()
        Next
    End Sub

    Private Sub btnAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbort.Click
        If modShellAndWait.Shelled Then
            ' Terminating through the shared record is what makes Start see bTerminated and mark
            ' the row aborted.
            modShellAndWait.ShellAndWaitTerminate(modShellAndWait.mtShellAndWait)
            btnAbort.Enabled = True
        End If
    End Sub

    Private Sub btnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPause.Click
        ' Start checks this flag only between jobs, so a pause takes effect after the running job
        ' ends.
        If modShellAndWait.bPaused Then
            modShellAndWait.bPaused = False
        Else
            modShellAndWait.bPaused = True
        End If
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' This runs on the worker thread and returns when the shelled command ends, which is when
        ' Start's IsBusy loop stops waiting.
        modShellAndWait.ShellAndWait(modShellAndWait.mtShellAndWait)
    End Sub

    Private Sub timeShell_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timeShell.Tick
        Application.DoEvents()
        ' Once no job is running, the timer switches itself off and resets the labels and the tray
        ' icon text.
        If Not modShellAndWait.Shelled Then
            timeShell.Enabled = False
            sStatusLabel.Text = "就绪..."
            frmMain.NotifyIcon1.Text = Application.ProductName & " " & Application.ProductVersion
            sStatusJob.Text = String.Empty
        Else
            frmMain.NotifyIcon1.Text = Application.ProductName & " " & Application.ProductVersion & " - " & "正在处理... "
            ' Only output text containing a pipe replaces the status label; other text leaves the
            ' last shown value.
            If InStr(modShellAndWait.mtShellAndWait.sThreadOutput, "|") Then
                sStatusLabel.Text = modShellAndWait.mtShellAndWait.sThreadOutput
            End If
        End If
    End Sub

End Class
