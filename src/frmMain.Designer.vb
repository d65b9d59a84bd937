Partial Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMinimizeTray = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAOT = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuQueue = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewMP4BoxLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRevertDefaults = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLogFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClearLogFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKeepAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuiOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUseSBTL = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommandLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAdvanced = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHideMP4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPriority = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRealtime = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHigh = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAboveN = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNormal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBelowN = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIdle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCheckUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSendBugReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLang = New System.Windows.Forms.ToolStripMenuItem()
        Me.TitleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPAR = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPARNoChange = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPARpalStandard = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPARpalWideScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPARntscStandard = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPARntscWidescreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPAROne2One = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPARTwoPointThreeFivebyOne = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPARCustom = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangENG = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangSPA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangFRE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangARA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangCHI = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangCZE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangSCR = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangDUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangGER = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangGRE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangITA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangJPN = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangKOR = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangPOR = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangRUM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangRUS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangSOM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangVIE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangZUL = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangHUN = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangGLE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangHIN = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangNOR = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangICE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangDAN = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLangSWE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTXTTitle = New System.Windows.Forms.ToolStripTextBox()
        Me.mnutxtPARCustom = New System.Windows.Forms.ToolStripTextBox()
        Me.mnuMainLang = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.sStatusJob = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabpMux = New System.Windows.Forms.TabPage()
        Me.tabpJoin = New System.Windows.Forms.TabPage()
        Me.tabpSplit = New System.Windows.Forms.TabPage()
        Me.tabpExtract = New System.Windows.Forms.TabPage()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
        Me.lstvMux = New System.Windows.Forms.ListView()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnMux = New System.Windows.Forms.Button()
        Me.btnAddToQueue = New System.Windows.Forms.Button()
        Me.btnOutput = New System.Windows.Forms.Button()
        Me.combFPS = New System.Windows.Forms.ComboBox()
        Me.scrollbDelay = New System.Windows.Forms.HScrollBar()
        Me.lblDelay = New System.Windows.Forms.Label()
        Me.txtOutput = New System.Windows.Forms.TextBox()
        Me.lstFile = New System.Windows.Forms.ListBox()
        Me.lstFPS = New System.Windows.Forms.ListBox()
        Me.lstDelay = New System.Windows.Forms.ListBox()
        Me.lstTitle = New System.Windows.Forms.ListBox()
        Me.lstLang = New System.Windows.Forms.ListBox()
        Me.lstvJoin = New System.Windows.Forms.ListView()
        Me.btnJoinAdd = New System.Windows.Forms.Button()
        Me.btnJoinRemove = New System.Windows.Forms.Button()
        Me.btnJoinClear = New System.Windows.Forms.Button()
        Me.btnJoinUp = New System.Windows.Forms.Button()
        Me.btnJoinDown = New System.Windows.Forms.Button()
        Me.btnJoin = New System.Windows.Forms.Button()
        Me.btnJoinQueue = New System.Windows.Forms.Button()
        Me.btnJoinSave = New System.Windows.Forms.Button()
        Me.lstJoinFile = New System.Windows.Forms.ListBox()
        Me.lstJoinFormat = New System.Windows.Forms.ListBox()
        Me.lstJoinDuration = New System.Windows.Forms.ListBox()
        Me.lstJoinResolution = New System.Windows.Forms.ListBox()
        Me.txtSplitOpen = New System.Windows.Forms.TextBox()
        Me.btnSplitOpen = New System.Windows.Forms.Button()
        Me.radioSize = New System.Windows.Forms.RadioButton()
        Me.numSize = New System.Windows.Forms.NumericUpDown()
        Me.radioTime = New System.Windows.Forms.RadioButton()
        Me.numTime = New System.Windows.Forms.NumericUpDown()
        Me.radioExtractDuration = New System.Windows.Forms.RadioButton()
        Me.maskStartDuration = New System.Windows.Forms.MaskedTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.maskedEndDuration = New System.Windows.Forms.MaskedTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnSplit = New System.Windows.Forms.Button()
        Me.txtExtract = New System.Windows.Forms.TextBox()
        Me.btnExtractOpen = New System.Windows.Forms.Button()
        Me.lstvExtract = New System.Windows.Forms.ListView()
        Me.btnExtract = New System.Windows.Forms.Button()
        Me.lstExtractFile = New System.Windows.Forms.ListBox()
        Me.lstExtractCL = New System.Windows.Forms.ListBox()
        Me.timeShell = New System.Windows.Forms.Timer(Me.components)
        Me.timeShell2 = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.OpenDLG = New System.Windows.Forms.OpenFileDialog()
        Me.SaveDLG = New System.Windows.Forms.SaveFileDialog()
        Me.FolderDLG = New System.Windows.Forms.FolderBrowserDialog()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuView, Me.mnuOptions, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMinimizeTray, Me.ToolStripSeparator1, Me.mnuExit})
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAOT, Me.mnuQueue, Me.ToolStripSeparator2, Me.mnuViewLog, Me.mnuViewMP4BoxLog})
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSaveSettings, Me.mnuRevertDefaults, Me.ToolStripSeparator3, Me.mnuLogFile, Me.mnuClearLogFiles, Me.ToolStripSeparator4, Me.mnuHint, Me.mnuKeepAll, Me.mnuiOS, Me.mnuUseSBTL, Me.ToolStripSeparator6, Me.mnuCommandLine, Me.mnuAdvanced, Me.mnuHideMP4, Me.mnuPriority})
        '
        'mnuPriority
        '
        Me.mnuPriority.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRealtime, Me.mnuHigh, Me.mnuAboveN, Me.mnuNormal, Me.mnuBelowN, Me.mnuIdle})
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbout, Me.mnuCheckUpdate, Me.ToolStripSeparator5, Me.mnuSendBugReport})
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowToolStripMenuItem, Me.ExitToolStripMenuItem})
        '
        'mnuMainLang
        '
        Me.mnuMainLang.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLang, Me.TitleToolStripMenuItem, Me.mnuPAR})
        '
        'mnuLang
        '
        Me.mnuLang.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLangENG, Me.mnuLangSPA, Me.mnuLangFRE, Me.mnuLangARA, Me.mnuLangCHI, Me.mnuLangCZE, Me.mnuLangSCR, Me.mnuLangDUT, Me.mnuLangGER, Me.mnuLangGRE, Me.mnuLangITA, Me.mnuLangJPN, Me.mnuLangKOR, Me.mnuLangPOR, Me.mnuLangRUM, Me.mnuLangRUS, Me.mnuLangSOM, Me.mnuLangVIE, Me.mnuLangZUL, Me.mnuLangHUN, Me.mnuLangGLE, Me.mnuLangHIN, Me.mnuLangNOR, Me.mnuLangICE, Me.mnuLangDAN, Me.mnuLangSWE})
        '
        'TitleToolStripMenuItem
        '
        Me.TitleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTXTTitle})
        '
        'mnuPAR
        '
        Me.mnuPAR.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPARNoChange, Me.mnuPARpalStandard, Me.mnuPARpalWideScreen, Me.mnuPARntscStandard, Me.mnuPARntscWidescreen, Me.mnuPAROne2One, Me.mnuPARTwoPointThreeFivebyOne, Me.mnuPARCustom})
        '
        'mnuPARCustom
        '
        Me.mnuPARCustom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnutxtPARCustom})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        '
        'mnuFile
        '
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "文件"
        '
        'mnuMinimizeTray
        '
        Me.mnuMinimizeTray.Name = "mnuMinimizeTray"
        Me.mnuMinimizeTray.Text = "最小化到托盘"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Text = "退出"
        '
        'mnuView
        '
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Text = "查看"
        '
        'mnuAOT
        '
        Me.mnuAOT.Name = "mnuAOT"
        Me.mnuAOT.Text = "总在最前"
        Me.mnuAOT.CheckOnClick = True
        '
        'mnuQueue
        '
        Me.mnuQueue.Name = "mnuQueue"
        Me.mnuQueue.Text = "队列"
        Me.mnuQueue.CheckOnClick = True
        '
        'mnuViewLog
        '
        Me.mnuViewLog.Name = "mnuViewLog"
        Me.mnuViewLog.Text = "查看日志"
        '
        'mnuViewMP4BoxLog
        '
        Me.mnuViewMP4BoxLog.Name = "mnuViewMP4BoxLog"
        Me.mnuViewMP4BoxLog.Text = "查看 MP4Box 日志"
        '
        'mnuOptions
        '
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Text = "选项"
        '
        'mnuSaveSettings
        '
        Me.mnuSaveSettings.Name = "mnuSaveSettings"
        Me.mnuSaveSettings.Text = "退出时保存设置"
        Me.mnuSaveSettings.CheckOnClick = True
        '
        'mnuRevertDefaults
        '
        Me.mnuRevertDefaults.Name = "mnuRevertDefaults"
        Me.mnuRevertDefaults.Text = "恢复默认设置"
        '
        'mnuLogFile
        '
        Me.mnuLogFile.Name = "mnuLogFile"
        Me.mnuLogFile.Text = "写入日志"
        Me.mnuLogFile.CheckOnClick = True
        '
        'mnuClearLogFiles
        '
        Me.mnuClearLogFiles.Name = "mnuClearLogFiles"
        Me.mnuClearLogFiles.Text = "清除日志文件"
        '
        'mnuHint
        '
        Me.mnuHint.Name = "mnuHint"
        Me.mnuHint.Text = "Hint 轨道"
        Me.mnuHint.CheckOnClick = True
        '
        'mnuKeepAll
        '
        Me.mnuKeepAll.Name = "mnuKeepAll"
        Me.mnuKeepAll.Text = "保留所有轨道"
        Me.mnuKeepAll.CheckOnClick = True
        '
        'mnuiOS
        '
        Me.mnuiOS.Name = "mnuiOS"
        Me.mnuiOS.Text = "iOS 兼容"
        Me.mnuiOS.CheckOnClick = True
        '
        'mnuUseSBTL
        '
        Me.mnuUseSBTL.Name = "mnuUseSBTL"
        Me.mnuUseSBTL.Text = "字幕使用 sbtl"
        Me.mnuUseSBTL.CheckOnClick = True
        '
        'mnuCommandLine
        '
        Me.mnuCommandLine.Name = "mnuCommandLine"
        Me.mnuCommandLine.Text = "命令行模式"
        Me.mnuCommandLine.CheckOnClick = True
        '
        'mnuAdvanced
        '
        Me.mnuAdvanced.Name = "mnuAdvanced"
        Me.mnuAdvanced.Text = "高级选项..."
        '
        'mnuHideMP4
        '
        Me.mnuHideMP4.Name = "mnuHideMP4"
        Me.mnuHideMP4.Text = "隐藏 MP4Box 窗口"
        '
        'mnuPriority
        '
        Me.mnuPriority.Name = "mnuPriority"
        Me.mnuPriority.Text = "MP4Box 优先级"
        '
        'mnuRealtime
        '
        Me.mnuRealtime.Name = "mnuRealtime"
        Me.mnuRealtime.Text = "实时"
        '
        'mnuHigh
        '
        Me.mnuHigh.Name = "mnuHigh"
        Me.mnuHigh.Text = "高"
        '
        'mnuAboveN
        '
        Me.mnuAboveN.Name = "mnuAboveN"
        Me.mnuAboveN.Text = "高于正常"
        '
        'mnuNormal
        '
        Me.mnuNormal.Name = "mnuNormal"
        Me.mnuNormal.Text = "正常"
        '
        'mnuBelowN
        '
        Me.mnuBelowN.Name = "mnuBelowN"
        Me.mnuBelowN.Text = "低于正常"
        '
        'mnuIdle
        '
        Me.mnuIdle.Name = "mnuIdle"
        Me.mnuIdle.Text = "空闲"
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Text = "帮助"
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Text = "关于"
        '
        'mnuCheckUpdate
        '
        Me.mnuCheckUpdate.Name = "mnuCheckUpdate"
        Me.mnuCheckUpdate.Text = "检查更新"
        '
        'mnuSendBugReport
        '
        Me.mnuSendBugReport.Name = "mnuSendBugReport"
        Me.mnuSendBugReport.Text = "发送错误报告..."
        '
        'ShowToolStripMenuItem
        '
        Me.ShowToolStripMenuItem.Name = "ShowToolStripMenuItem"
        Me.ShowToolStripMenuItem.Text = "显示"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Text = "退出"
        '
        'mnuLang
        '
        Me.mnuLang.Name = "mnuLang"
        Me.mnuLang.Text = "语言"
        '
        'TitleToolStripMenuItem
        '
        Me.TitleToolStripMenuItem.Name = "TitleToolStripMenuItem"
        Me.TitleToolStripMenuItem.Text = "标题"
        '
        'mnuPAR
        '
        Me.mnuPAR.Name = "mnuPAR"
        Me.mnuPAR.Text = "PAR"
        '
        'mnuPARNoChange
        '
        Me.mnuPARNoChange.Name = "mnuPARNoChange"
        Me.mnuPARNoChange.Text = "不更改"
        '
        'mnuPARpalStandard
        '
        Me.mnuPARpalStandard.Name = "mnuPARpalStandard"
        Me.mnuPARpalStandard.Text = "PAL 标准 12:11"
        '
        'mnuPARpalWideScreen
        '
        Me.mnuPARpalWideScreen.Name = "mnuPARpalWideScreen"
        Me.mnuPARpalWideScreen.Text = "PAL 宽屏 16:11"
        '
        'mnuPARntscStandard
        '
        Me.mnuPARntscStandard.Name = "mnuPARntscStandard"
        Me.mnuPARntscStandard.Text = "NTSC 标准 10:11"
        '
        'mnuPARntscWidescreen
        '
        Me.mnuPARntscWidescreen.Name = "mnuPARntscWidescreen"
        Me.mnuPARntscWidescreen.Text = "NTSC 宽屏 40:33"
        '
        'mnuPAROne2One
        '
        Me.mnuPAROne2One.Name = "mnuPAROne2One"
        Me.mnuPAROne2One.Text = "1:1"
        '
        'mnuPARTwoPointThreeFivebyOne
        '
        Me.mnuPARTwoPointThreeFivebyOne.Name = "mnuPARTwoPointThreeFivebyOne"
        Me.mnuPARTwoPointThreeFivebyOne.Text = "2.35:1"
        '
        'mnuPARCustom
        '
        Me.mnuPARCustom.Name = "mnuPARCustom"
        Me.mnuPARCustom.Text = "自定义"
        '
        'mnuLangENG
        '
        Me.mnuLangENG.Name = "mnuLangENG"
        Me.mnuLangENG.Text = "英语"
        '
        'mnuLangSPA
        '
        Me.mnuLangSPA.Name = "mnuLangSPA"
        Me.mnuLangSPA.Text = "西班牙语"
        '
        'mnuLangFRE
        '
        Me.mnuLangFRE.Name = "mnuLangFRE"
        Me.mnuLangFRE.Text = "法语"
        '
        'mnuLangARA
        '
        Me.mnuLangARA.Name = "mnuLangARA"
        Me.mnuLangARA.Text = "阿拉伯语"
        '
        'mnuLangCHI
        '
        Me.mnuLangCHI.Name = "mnuLangCHI"
        Me.mnuLangCHI.Text = "中文"
        '
        'mnuLangCZE
        '
        Me.mnuLangCZE.Name = "mnuLangCZE"
        Me.mnuLangCZE.Text = "捷克语"
        '
        'mnuLangSCR
        '
        Me.mnuLangSCR.Name = "mnuLangSCR"
        Me.mnuLangSCR.Text = "克罗地亚语"
        '
        'mnuLangDUT
        '
        Me.mnuLangDUT.Name = "mnuLangDUT"
        Me.mnuLangDUT.Text = "荷兰语"
        '
        'mnuLangGER
        '
        Me.mnuLangGER.Name = "mnuLangGER"
        Me.mnuLangGER.Text = "德语"
        '
        'mnuLangGRE
        '
        Me.mnuLangGRE.Name = "mnuLangGRE"
        Me.mnuLangGRE.Text = "希腊语"
        '
        'mnuLangITA
        '
        Me.mnuLangITA.Name = "mnuLangITA"
        Me.mnuLangITA.Text = "意大利语"
        '
        'mnuLangJPN
        '
        Me.mnuLangJPN.Name = "mnuLangJPN"
        Me.mnuLangJPN.Text = "日语"
        '
        'mnuLangKOR
        '
        Me.mnuLangKOR.Name = "mnuLangKOR"
        Me.mnuLangKOR.Text = "韩语"
        '
        'mnuLangPOR
        '
        Me.mnuLangPOR.Name = "mnuLangPOR"
        Me.mnuLangPOR.Text = "葡萄牙语"
        '
        'mnuLangRUM
        '
        Me.mnuLangRUM.Name = "mnuLangRUM"
        Me.mnuLangRUM.Text = "罗马尼亚语"
        '
        'mnuLangRUS
        '
        Me.mnuLangRUS.Name = "mnuLangRUS"
        Me.mnuLangRUS.Text = "俄语"
        '
        'mnuLangSOM
        '
        Me.mnuLangSOM.Name = "mnuLangSOM"
        Me.mnuLangSOM.Text = "索马里语"
        '
        'mnuLangVIE
        '
        Me.mnuLangVIE.Name = "mnuLangVIE"
        Me.mnuLangVIE.Text = "越南语"
        '
        'mnuLangZUL
        '
        Me.mnuLangZUL.Name = "mnuLangZUL"
        Me.mnuLangZUL.Text = "祖鲁语"
        '
        'mnuLangHUN
        '
        Me.mnuLangHUN.Name = "mnuLangHUN"
        Me.mnuLangHUN.Text = "匈牙利语"
        '
        'mnuLangGLE
        '
        Me.mnuLangGLE.Name = "mnuLangGLE"
        Me.mnuLangGLE.Text = "爱尔兰语"
        '
        'mnuLangHIN
        '
        Me.mnuLangHIN.Name = "mnuLangHIN"
        Me.mnuLangHIN.Text = "印地语"
        '
        'mnuLangNOR
        '
        Me.mnuLangNOR.Name = "mnuLangNOR"
        Me.mnuLangNOR.Text = "挪威语"
        '
        'mnuLangICE
        '
        Me.mnuLangICE.Name = "mnuLangICE"
        Me.mnuLangICE.Text = "冰岛语"
        '
        'mnuLangDAN
        '
        Me.mnuLangDAN.Name = "mnuLangDAN"
        Me.mnuLangDAN.Text = "丹麦语"
        '
        'mnuLangSWE
        '
        Me.mnuLangSWE.Name = "mnuLangSWE"
        Me.mnuLangSWE.Text = "瑞典语"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIcon1.Icon = Global.My_MP4Box_GUI.My.Resources._set
        Me.NotifyIcon1.Text = "My MP4Box GUI"
        Me.NotifyIcon1.Visible = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sStatusJob, Me.sStatusLabel})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.sStatusJob.Name = "sStatusJob"
        Me.sStatusLabel.Name = "sStatusLabel"
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabpMux)
        Me.tabMain.Controls.Add(Me.tabpJoin)
        Me.tabMain.Controls.Add(Me.tabpSplit)
        Me.tabMain.Controls.Add(Me.tabpExtract)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Name = "tabMain"
        '
        'tabpMux
        '
        Me.tabpMux.Controls.Add(Me.lstvMux)
        Me.tabpMux.Controls.Add(Me.btnAdd)
        Me.tabpMux.Controls.Add(Me.btnRemove)
        Me.tabpMux.Controls.Add(Me.btnClear)
        Me.tabpMux.Controls.Add(Me.btnMux)
        Me.tabpMux.Controls.Add(Me.btnAddToQueue)
        Me.tabpMux.Controls.Add(Me.btnOutput)
        Me.tabpMux.Controls.Add(Me.combFPS)
        Me.tabpMux.Controls.Add(Me.scrollbDelay)
        Me.tabpMux.Controls.Add(Me.lblDelay)
        Me.tabpMux.Controls.Add(Me.txtOutput)
        Me.tabpMux.Controls.Add(Me.lstFile)
        Me.tabpMux.Controls.Add(Me.lstFPS)
        Me.tabpMux.Controls.Add(Me.lstDelay)
        Me.tabpMux.Controls.Add(Me.lstTitle)
        Me.tabpMux.Controls.Add(Me.lstLang)
        Me.tabpMux.Name = "tabpMux"
        Me.tabpMux.Text = "混流"
        '
        'tabpJoin
        '
        Me.tabpJoin.Controls.Add(Me.lstvJoin)
        Me.tabpJoin.Controls.Add(Me.btnJoinAdd)
        Me.tabpJoin.Controls.Add(Me.btnJoinRemove)
        Me.tabpJoin.Controls.Add(Me.btnJoinClear)
        Me.tabpJoin.Controls.Add(Me.btnJoinUp)
        Me.tabpJoin.Controls.Add(Me.btnJoinDown)
        Me.tabpJoin.Controls.Add(Me.btnJoin)
        Me.tabpJoin.Controls.Add(Me.btnJoinQueue)
        Me.tabpJoin.Controls.Add(Me.btnJoinSave)
        Me.tabpJoin.Controls.Add(Me.lstJoinFile)
        Me.tabpJoin.Controls.Add(Me.lstJoinFormat)
        Me.tabpJoin.Controls.Add(Me.lstJoinDuration)
        Me.tabpJoin.Controls.Add(Me.lstJoinResolution)
        Me.tabpJoin.Name = "tabpJoin"
        Me.tabpJoin.Text = "合并"
        '
        'tabpSplit
        '
        Me.tabpSplit.Controls.Add(Me.txtSplitOpen)
        Me.tabpSplit.Controls.Add(Me.btnSplitOpen)
        Me.tabpSplit.Controls.Add(Me.radioSize)
        Me.tabpSplit.Controls.Add(Me.numSize)
        Me.tabpSplit.Controls.Add(Me.radioTime)
        Me.tabpSplit.Controls.Add(Me.numTime)
        Me.tabpSplit.Controls.Add(Me.radioExtractDuration)
        Me.tabpSplit.Controls.Add(Me.maskStartDuration)
        Me.tabpSplit.Controls.Add(Me.Label1)
        Me.tabpSplit.Controls.Add(Me.maskedEndDuration)
        Me.tabpSplit.Controls.Add(Me.Label2)
        Me.tabpSplit.Controls.Add(Me.btnSplit)
        Me.tabpSplit.Name = "tabpSplit"
        Me.tabpSplit.Text = "分割"
        '
        'tabpExtract
        '
        Me.tabpExtract.Controls.Add(Me.txtExtract)
        Me.tabpExtract.Controls.Add(Me.btnExtractOpen)
        Me.tabpExtract.Controls.Add(Me.lstvExtract)
        Me.tabpExtract.Controls.Add(Me.btnExtract)
        Me.tabpExtract.Controls.Add(Me.lstExtractFile)
        Me.tabpExtract.Controls.Add(Me.lstExtractCL)
        Me.tabpExtract.Name = "tabpExtract"
        Me.tabpExtract.Text = "分离"
        Me.ColumnHeader1.Text = "文件"
        Me.ColumnHeader1.Width = 150
        Me.ColumnHeader2.Text = "信息"
        Me.ColumnHeader2.Width = 210
        Me.ColumnHeader3.Text = "文件"
        Me.ColumnHeader3.Width = 150
        Me.ColumnHeader4.Text = "信息"
        Me.ColumnHeader4.Width = 140
        Me.ColumnHeader5.Text = "文件"
        Me.ColumnHeader5.Width = 150
        Me.ColumnHeader6.Text = "信息"
        Me.ColumnHeader6.Width = 210
        '
        'lstvMux
        '
        Me.lstvMux.Location = New System.Drawing.Point(3, 3)
        Me.lstvMux.Size = New System.Drawing.Size(368, 88)
        Me.lstvMux.View = System.Windows.Forms.View.Details
        Me.lstvMux.FullRowSelect = True
        Me.lstvMux.HideSelection = False
        Me.lstvMux.AllowDrop = True
        Me.lstvMux.ContextMenuStrip = Me.mnuMainLang
        Me.lstvMux.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lstvMux.Name = "lstvMux"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(377, 3)
        Me.btnAdd.Size = New System.Drawing.Size(96, 23)
        Me.btnAdd.Text = "添加..."
        Me.btnAdd.Name = "btnAdd"
        '
        'btnRemove
        '
        Me.btnRemove.Location = New System.Drawing.Point(377, 29)
        Me.btnRemove.Size = New System.Drawing.Size(96, 23)
        Me.btnRemove.Text = "移除"
        Me.btnRemove.Name = "btnRemove"
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(377, 55)
        Me.btnClear.Size = New System.Drawing.Size(96, 23)
        Me.btnClear.Text = "清除"
        Me.btnClear.Name = "btnClear"
        '
        'btnMux
        '
        Me.btnMux.Location = New System.Drawing.Point(477, 3)
        Me.btnMux.Size = New System.Drawing.Size(96, 23)
        Me.btnMux.Text = "混流"
        Me.btnMux.Name = "btnMux"
        '
        'btnAddToQueue
        '
        Me.btnAddToQueue.Location = New System.Drawing.Point(477, 29)
        Me.btnAddToQueue.Size = New System.Drawing.Size(96, 23)
        Me.btnAddToQueue.Text = "添加到队列"
        Me.btnAddToQueue.Name = "btnAddToQueue"
        '
        'btnOutput
        '
        Me.btnOutput.Location = New System.Drawing.Point(477, 55)
        Me.btnOutput.Size = New System.Drawing.Size(96, 23)
        Me.btnOutput.Text = "输出..."
        Me.btnOutput.Name = "btnOutput"
        '
        'combFPS
        '
        Me.combFPS.Location = New System.Drawing.Point(3, 95)
        Me.combFPS.Size = New System.Drawing.Size(80, 21)
        Me.combFPS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combFPS.Name = "combFPS"
        '
        'scrollbDelay
        '
        Me.scrollbDelay.Location = New System.Drawing.Point(89, 95)
        Me.scrollbDelay.Size = New System.Drawing.Size(140, 20)
        Me.scrollbDelay.Maximum = 10000
        Me.scrollbDelay.SmallChange = 10
        Me.scrollbDelay.LargeChange = 100
        Me.scrollbDelay.Name = "scrollbDelay"
        '
        'lblDelay
        '
        Me.lblDelay.Location = New System.Drawing.Point(232, 98)
        Me.lblDelay.Size = New System.Drawing.Size(142, 16)
        Me.lblDelay.Text = "延迟选择轨道 0毫秒"
        Me.lblDelay.Name = "lblDelay"
        '
        'txtOutput
        '
        Me.txtOutput.Location = New System.Drawing.Point(377, 95)
        Me.txtOutput.Size = New System.Drawing.Size(196, 20)
        Me.txtOutput.Name = "txtOutput"
        '
        'lstFile
        '
        Me.lstFile.Location = New System.Drawing.Point(3, 3)
        Me.lstFile.Size = New System.Drawing.Size(10, 10)
        Me.lstFile.Visible = False
        Me.lstFile.Name = "lstFile"
        '
        'lstFPS
        '
        Me.lstFPS.Location = New System.Drawing.Point(3, 3)
        Me.lstFPS.Size = New System.Drawing.Size(10, 10)
        Me.lstFPS.Visible = False
        Me.lstFPS.Name = "lstFPS"
        '
        'lstDelay
        '
        Me.lstDelay.Location = New System.Drawing.Point(3, 3)
        Me.lstDelay.Size = New System.Drawing.Size(10, 10)
        Me.lstDelay.Visible = False
        Me.lstDelay.Name = "lstDelay"
        '
        'lstTitle
        '
        Me.lstTitle.Location = New System.Drawing.Point(3, 3)
        Me.lstTitle.Size = New System.Drawing.Size(10, 10)
        Me.lstTitle.Visible = False
        Me.lstTitle.Name = "lstTitle"
        '
        'lstLang
        '
        Me.lstLang.Location = New System.Drawing.Point(3, 3)
        Me.lstLang.Size = New System.Drawing.Size(10, 10)
        Me.lstLang.Visible = False
        Me.lstLang.Name = "lstLang"
        '
        'lstvJoin
        '
        Me.lstvJoin.Location = New System.Drawing.Point(3, 3)
        Me.lstvJoin.Size = New System.Drawing.Size(297, 113)
        Me.lstvJoin.View = System.Windows.Forms.View.Details
        Me.lstvJoin.FullRowSelect = True
        Me.lstvJoin.HideSelection = False
        Me.lstvJoin.AllowDrop = True
        Me.lstvJoin.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lstvJoin.Name = "lstvJoin"
        '
        'btnJoinAdd
        '
        Me.btnJoinAdd.Location = New System.Drawing.Point(306, 3)
        Me.btnJoinAdd.Size = New System.Drawing.Size(88, 23)
        Me.btnJoinAdd.Text = "添加..."
        Me.btnJoinAdd.Name = "btnJoinAdd"
        '
        'btnJoinRemove
        '
        Me.btnJoinRemove.Location = New System.Drawing.Point(306, 29)
        Me.btnJoinRemove.Size = New System.Drawing.Size(88, 23)
        Me.btnJoinRemove.Text = "移除"
        Me.btnJoinRemove.Name = "btnJoinRemove"
        '
        'btnJoinClear
        '
        Me.btnJoinClear.Location = New System.Drawing.Point(306, 55)
        Me.btnJoinClear.Size = New System.Drawing.Size(88, 23)
        Me.btnJoinClear.Text = "清除"
        Me.btnJoinClear.Name = "btnJoinClear"
        '
        'btnJoinUp
        '
        Me.btnJoinUp.Location = New System.Drawing.Point(398, 3)
        Me.btnJoinUp.Size = New System.Drawing.Size(88, 23)
        Me.btnJoinUp.Text = "上移"
        Me.btnJoinUp.Name = "btnJoinUp"
        '
        'btnJoinDown
        '
        Me.btnJoinDown.Location = New System.Drawing.Point(398, 29)
        Me.btnJoinDown.Size = New System.Drawing.Size(88, 23)
        Me.btnJoinDown.Text = "下移"
        Me.btnJoinDown.Name = "btnJoinDown"
        '
        'btnJoin
        '
        Me.btnJoin.Location = New System.Drawing.Point(490, 3)
        Me.btnJoin.Size = New System.Drawing.Size(88, 23)
        Me.btnJoin.Text = "合并"
        Me.btnJoin.Name = "btnJoin"
        '
        'btnJoinQueue
        '
        Me.btnJoinQueue.Location = New System.Drawing.Point(490, 29)
        Me.btnJoinQueue.Size = New System.Drawing.Size(88, 23)
        Me.btnJoinQueue.Text = "合并到队列"
        Me.btnJoinQueue.Name = "btnJoinQueue"
        '
        'btnJoinSave
        '
        Me.btnJoinSave.Location = New System.Drawing.Point(490, 55)
        Me.btnJoinSave.Size = New System.Drawing.Size(88, 23)
        Me.btnJoinSave.Text = "输出..."
        Me.btnJoinSave.Name = "btnJoinSave"
        '
        'lstJoinFile
        '
        Me.lstJoinFile.Location = New System.Drawing.Point(3, 3)
        Me.lstJoinFile.Size = New System.Drawing.Size(10, 10)
        Me.lstJoinFile.Visible = False
        Me.lstJoinFile.Name = "lstJoinFile"
        '
        'lstJoinFormat
        '
        Me.lstJoinFormat.Location = New System.Drawing.Point(3, 3)
        Me.lstJoinFormat.Size = New System.Drawing.Size(10, 10)
        Me.lstJoinFormat.Visible = False
        Me.lstJoinFormat.Name = "lstJoinFormat"
        '
        'lstJoinDuration
        '
        Me.lstJoinDuration.Location = New System.Drawing.Point(3, 3)
        Me.lstJoinDuration.Size = New System.Drawing.Size(10, 10)
        Me.lstJoinDuration.Visible = False
        Me.lstJoinDuration.Name = "lstJoinDuration"
        '
        'lstJoinResolution
        '
        Me.lstJoinResolution.Location = New System.Drawing.Point(3, 3)
        Me.lstJoinResolution.Size = New System.Drawing.Size(10, 10)
        Me.lstJoinResolution.Visible = False
        Me.lstJoinResolution.Name = "lstJoinResolution"
        '
        'txtSplitOpen
        '
        Me.txtSplitOpen.Location = New System.Drawing.Point(3, 5)
        Me.txtSplitOpen.Size = New System.Drawing.Size(368, 20)
        Me.txtSplitOpen.AllowDrop = True
        Me.txtSplitOpen.Name = "txtSplitOpen"
        '
        'btnSplitOpen
        '
        Me.btnSplitOpen.Location = New System.Drawing.Point(377, 3)
        Me.btnSplitOpen.Size = New System.Drawing.Size(96, 23)
        Me.btnSplitOpen.Text = "打开..."
        Me.btnSplitOpen.Name = "btnSplitOpen"
        '
        'radioSize
        '
        Me.radioSize.Location = New System.Drawing.Point(3, 33)
        Me.radioSize.Size = New System.Drawing.Size(110, 20)
        Me.radioSize.Text = "按大小 (MB)"
        Me.radioSize.Checked = True
        Me.radioSize.Name = "radioSize"
        '
        'numSize
        '
        Me.numSize.Location = New System.Drawing.Point(120, 33)
        Me.numSize.Size = New System.Drawing.Size(80, 20)
        Me.numSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numSize.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numSize.Value = New Decimal(New Integer() {700, 0, 0, 0})
        Me.numSize.Name = "numSize"
        '
        'radioTime
        '
        Me.radioTime.Location = New System.Drawing.Point(3, 60)
        Me.radioTime.Size = New System.Drawing.Size(110, 20)
        Me.radioTime.Text = "按时间 (分钟)"
        Me.radioTime.Name = "radioTime"
        '
        'numTime
        '
        Me.numTime.Location = New System.Drawing.Point(120, 60)
        Me.numTime.Size = New System.Drawing.Size(80, 20)
        Me.numTime.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numTime.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numTime.Value = New Decimal(New Integer() {60, 0, 0, 0})
        Me.numTime.Name = "numTime"
        '
        'radioExtractDuration
        '
        Me.radioExtractDuration.Location = New System.Drawing.Point(3, 87)
        Me.radioExtractDuration.Size = New System.Drawing.Size(110, 20)
        Me.radioExtractDuration.Text = "按范围"
        Me.radioExtractDuration.Name = "radioExtractDuration"
        '
        'maskStartDuration
        '
        Me.maskStartDuration.Location = New System.Drawing.Point(120, 87)
        Me.maskStartDuration.Size = New System.Drawing.Size(60, 20)
        Me.maskStartDuration.Mask = "00:00:00"
        Me.maskStartDuration.Text = "000000"
        Me.maskStartDuration.Name = "maskStartDuration"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(184, 90)
        Me.Label1.Size = New System.Drawing.Size(20, 16)
        Me.Label1.Text = "到"
        Me.Label1.Name = "Label1"
        '
        'maskedEndDuration
        '
        Me.maskedEndDuration.Location = New System.Drawing.Point(206, 87)
        Me.maskedEndDuration.Size = New System.Drawing.Size(60, 20)
        Me.maskedEndDuration.Mask = "00:00:00"
        Me.maskedEndDuration.Text = "000000"
        Me.maskedEndDuration.Name = "maskedEndDuration"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(272, 90)
        Me.Label2.Size = New System.Drawing.Size(120, 16)
        Me.Label2.Text = "(时:分:秒)"
        Me.Label2.Name = "Label2"
        '
        'btnSplit
        '
        Me.btnSplit.Location = New System.Drawing.Point(377, 87)
        Me.btnSplit.Size = New System.Drawing.Size(96, 23)
        Me.btnSplit.Text = "分割"
        Me.btnSplit.Name = "btnSplit"
        '
        'txtExtract
        '
        Me.txtExtract.Location = New System.Drawing.Point(3, 5)
        Me.txtExtract.Size = New System.Drawing.Size(368, 20)
        Me.txtExtract.AllowDrop = True
        Me.txtExtract.Name = "txtExtract"
        '
        'btnExtractOpen
        '
        Me.btnExtractOpen.Location = New System.Drawing.Point(377, 3)
        Me.btnExtractOpen.Size = New System.Drawing.Size(96, 23)
        Me.btnExtractOpen.Text = "打开..."
        Me.btnExtractOpen.Name = "btnExtractOpen"
        '
        'lstvExtract
        '
        Me.lstvExtract.Location = New System.Drawing.Point(3, 31)
        Me.lstvExtract.Size = New System.Drawing.Size(368, 85)
        Me.lstvExtract.View = System.Windows.Forms.View.Details
        Me.lstvExtract.CheckBoxes = True
        Me.lstvExtract.FullRowSelect = True
        Me.lstvExtract.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lstvExtract.Name = "lstvExtract"
        '
        'btnExtract
        '
        Me.btnExtract.Location = New System.Drawing.Point(377, 31)
        Me.btnExtract.Size = New System.Drawing.Size(96, 23)
        Me.btnExtract.Text = "分离"
        Me.btnExtract.Name = "btnExtract"
        '
        'lstExtractFile
        '
        Me.lstExtractFile.Location = New System.Drawing.Point(3, 3)
        Me.lstExtractFile.Size = New System.Drawing.Size(10, 10)
        Me.lstExtractFile.Visible = False
        Me.lstExtractFile.Name = "lstExtractFile"
        '
        'lstExtractCL
        '
        Me.lstExtractCL.Location = New System.Drawing.Point(3, 3)
        Me.lstExtractCL.Size = New System.Drawing.Size(10, 10)
        Me.lstExtractCL.Visible = False
        Me.lstExtractCL.Name = "lstExtractCL"
        '
        'timeShell
        '
        Me.timeShell.Interval = 200
        '
        'timeShell2
        '
        Me.timeShell2.Interval = 100
        '
        'frmMain
        '
        Me.ClientSize = New System.Drawing.Size(614, 193)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Icon = Global.My_MP4Box_GUI.My.Resources._set
        Me.MainMenuStrip = Me.MainMenu1
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "My MP4Box GUI"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnSplitOpen As System.Windows.Forms.Button
    Friend WithEvents txtSplitOpen As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents numSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents numTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents mnuCheckUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRevertDefaults As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAdvanced As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHideMP4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPriority As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNormal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHigh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRealtime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAboveN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBelowN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuIdle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKeepAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents sStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sStatusJob As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuViewMP4BoxLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lstLang As System.Windows.Forms.ListBox
    Friend WithEvents mnuMainLang As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuLang As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangENG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangSPA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangFRE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangARA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangCHI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangCZE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangSCR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangDUT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangGER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangGRE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangITA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangJPN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangKOR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangPOR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangRUM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangRUS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangSOM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangVIE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangZUL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangHUN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangGLE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangHIN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangNOR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangICE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangDAN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLangSWE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TitleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTXTTitle As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents mnuPAR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPARNoChange As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPARpalWideScreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPARpalStandard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPARTwoPointThreeFivebyOne As System.Windows.Forms.ToolStripMenuItem
End Class
