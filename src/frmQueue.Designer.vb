<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQueue
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQueue))
        Me.lstQueue = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.btnAbort = New System.Windows.Forms.Button()
        Me.btnPause = New System.Windows.Forms.Button()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.lstStatus = New System.Windows.Forms.ListBox()
        Me.lstOutputfile = New System.Windows.Forms.ListBox()
        Me.lstJobType = New System.Windows.Forms.ListBox()
        Me.lstCommandLine = New System.Windows.Forms.ListBox()
        Me.SaveFile = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.sStatusJob = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.timeShell = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstQueue
        '
        Me.lstQueue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstQueue.AutoArrange = False
        Me.lstQueue.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lstQueue.FullRowSelect = True
        Me.lstQueue.GridLines = True
        Me.lstQueue.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstQueue.Location = New System.Drawing.Point(3, 5)
        Me.lstQueue.MultiSelect = False
        Me.lstQueue.Name = "lstQueue"
        Me.lstQueue.Size = New System.Drawing.Size(516, 197)
        Me.lstQueue.TabIndex = 0
        Me.lstQueue.UseCompatibleStateImageBehavior = False
        Me.lstQueue.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "工作类型"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "输出文件"
        Me.ColumnHeader2.Width = 392
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "状态"
        Me.ColumnHeader3.Width = 68
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.Location = New System.Drawing.Point(522, 150)
        Me.btnRemove.MaximumSize = New System.Drawing.Size(90, 25)
        Me.btnRemove.MinimumSize = New System.Drawing.Size(90, 25)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(90, 25)
        Me.btnRemove.TabIndex = 1
        Me.btnRemove.Text = "移除"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.Location = New System.Drawing.Point(522, 177)
        Me.btnClear.MaximumSize = New System.Drawing.Size(90, 25)
        Me.btnClear.MinimumSize = New System.Drawing.Size(90, 25)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(90, 25)
        Me.btnClear.TabIndex = 2
        Me.btnClear.Text = "清除"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        Me.btnStart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStart.Location = New System.Drawing.Point(522, 4)
        Me.btnStart.MaximumSize = New System.Drawing.Size(90, 25)
        Me.btnStart.MinimumSize = New System.Drawing.Size(90, 25)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(90, 25)
        Me.btnStart.TabIndex = 3
        Me.btnStart.Text = "开始"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'btnAbort
        '
        Me.btnAbort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAbort.Location = New System.Drawing.Point(522, 60)
        Me.btnAbort.MaximumSize = New System.Drawing.Size(90, 25)
        Me.btnAbort.MinimumSize = New System.Drawing.Size(90, 25)
        Me.btnAbort.Name = "btnAbort"
        Me.btnAbort.Size = New System.Drawing.Size(90, 25)
        Me.btnAbort.TabIndex = 4
        Me.btnAbort.Text = "中止"
        Me.btnAbort.UseVisualStyleBackColor = True
        '
        'btnPause
        '
        Me.btnPause.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPause.Location = New System.Drawing.Point(522, 32)
        Me.btnPause.MaximumSize = New System.Drawing.Size(90, 25)
        Me.btnPause.MinimumSize = New System.Drawing.Size(90, 25)
        Me.btnPause.Name = "btnPause"
        Me.btnPause.Size = New System.Drawing.Size(90, 25)
        Me.btnPause.TabIndex = 5
        Me.btnPause.Text = "暂停"
        Me.btnPause.UseVisualStyleBackColor = True
        '
        'btnOpen
        '
        Me.btnOpen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpen.Location = New System.Drawing.Point(522, 94)
        Me.btnOpen.MaximumSize = New System.Drawing.Size(90, 25)
        Me.btnOpen.MinimumSize = New System.Drawing.Size(90, 25)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(90, 25)
        Me.btnOpen.TabIndex = 6
        Me.btnOpen.Text = "打开"
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(522, 122)
        Me.btnSave.MaximumSize = New System.Drawing.Size(90, 25)
        Me.btnSave.MinimumSize = New System.Drawing.Size(90, 25)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(90, 25)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "保存"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'lstStatus
        '
        Me.lstStatus.FormattingEnabled = True
        Me.lstStatus.Location = New System.Drawing.Point(109, 299)
        Me.lstStatus.Name = "lstStatus"
        Me.lstStatus.Size = New System.Drawing.Size(81, 95)
        Me.lstStatus.TabIndex = 24
        Me.lstStatus.Visible = False
        '
        'lstOutputfile
        '
        Me.lstOutputfile.FormattingEnabled = True
        Me.lstOutputfile.HorizontalScrollbar = True
        Me.lstOutputfile.Location = New System.Drawing.Point(11, 449)
        Me.lstOutputfile.Name = "lstOutputfile"
        Me.lstOutputfile.Size = New System.Drawing.Size(280, 56)
        Me.lstOutputfile.TabIndex = 23
        Me.lstOutputfile.Visible = False
        '
        'lstJobType
        '
        Me.lstJobType.FormattingEnabled = True
        Me.lstJobType.Location = New System.Drawing.Point(11, 299)
        Me.lstJobType.Name = "lstJobType"
        Me.lstJobType.Size = New System.Drawing.Size(92, 95)
        Me.lstJobType.TabIndex = 22
        Me.lstJobType.Visible = False
        '
        'lstCommandLine
        '
        Me.lstCommandLine.FormattingEnabled = True
        Me.lstCommandLine.HorizontalScrollbar = True
        Me.lstCommandLine.Location = New System.Drawing.Point(11, 400)
        Me.lstCommandLine.Name = "lstCommandLine"
        Me.lstCommandLine.Size = New System.Drawing.Size(357, 43)
        Me.lstCommandLine.TabIndex = 25
        Me.lstCommandLine.Visible = False
        '
        'SaveFile
        '
        Me.SaveFile.DefaultExt = "mgl"
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sStatusJob, Me.sStatusLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 207)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip1.Size = New System.Drawing.Size(614, 23)
        Me.StatusStrip1.TabIndex = 32
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'sStatusJob
        '
        Me.sStatusJob.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.sStatusJob.Name = "sStatusJob"
        Me.sStatusJob.Size = New System.Drawing.Size(0, 18)
        '
        'sStatusLabel
        '
        Me.sStatusLabel.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.sStatusLabel.Name = "sStatusLabel"
        Me.sStatusLabel.Size = New System.Drawing.Size(64, 18)
        Me.sStatusLabel.Text = "就绪..."
        Me.sStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'timeShell
        '
        Me.timeShell.Interval = 200
        '
        'frmQueue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(614, 230)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lstCommandLine)
        Me.Controls.Add(Me.lstStatus)
        Me.Controls.Add(Me.lstOutputfile)
        Me.Controls.Add(Me.lstJobType)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnOpen)
        Me.Controls.Add(Me.btnPause)
        Me.Controls.Add(Me.btnAbort)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.lstQueue)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(630, 268)
        Me.Name = "frmQueue"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "队列"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
        ldr.FormResourceLoader.load_resources(Me)

    End Sub
    Friend WithEvents lstQueue As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents btnAbort As System.Windows.Forms.Button
    Friend WithEvents btnPause As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lstStatus As System.Windows.Forms.ListBox
    Friend WithEvents lstOutputfile As System.Windows.Forms.ListBox
    Friend WithEvents lstJobType As System.Windows.Forms.ListBox
    Friend WithEvents lstCommandLine As System.Windows.Forms.ListBox
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents SaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents sStatusJob As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents timeShell As System.Windows.Forms.Timer
End Class
