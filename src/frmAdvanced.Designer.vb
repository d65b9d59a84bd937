<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdvanced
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdvanced))
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnDefaults = New System.Windows.Forms.Button()
        Me.chkTight = New System.Windows.Forms.CheckBox()
        Me.chkFlat = New System.Windows.Forms.CheckBox()
        Me.chkNoSys = New System.Windows.Forms.CheckBox()
        Me.chkNoIOD = New System.Windows.Forms.CheckBox()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.chkCPRT = New System.Windows.Forms.CheckBox()
        Me.rdoISMA = New System.Windows.Forms.RadioButton()
        Me.rdo3GP = New System.Windows.Forms.RadioButton()
        Me.txtCRight = New System.Windows.Forms.TextBox()
        Me.chkDref = New System.Windows.Forms.CheckBox()
        Me.chkSBR = New System.Windows.Forms.CheckBox()
        Me.chkSBRx = New System.Windows.Forms.CheckBox()
        Me.chkNoDrop = New System.Windows.Forms.CheckBox()
        Me.chkPacked = New System.Windows.Forms.CheckBox()
        Me.chkMpeg4 = New System.Windows.Forms.CheckBox()
        Me.chkAgg = New System.Windows.Forms.CheckBox()
        Me.numAgg = New System.Windows.Forms.NumericUpDown()
        Me.chkMTU = New System.Windows.Forms.CheckBox()
        Me.numMTU = New System.Windows.Forms.NumericUpDown()
        Me.chkMulti = New System.Windows.Forms.CheckBox()
        Me.numMulti = New System.Windows.Forms.NumericUpDown()
        Me.chkRate = New System.Windows.Forms.CheckBox()
        Me.numRate = New System.Windows.Forms.NumericUpDown()
        Me.chkCopy = New System.Windows.Forms.CheckBox()
        Me.chkUnhint = New System.Windows.Forms.CheckBox()
        Me.chkHintMpeg4 = New System.Windows.Forms.CheckBox()
        Me.chkLATM = New System.Windows.Forms.CheckBox()
        Me.chkStatic = New System.Windows.Forms.CheckBox()
        Me.chkOCR = New System.Windows.Forms.CheckBox()
        Me.chkIOD = New System.Windows.Forms.CheckBox()
        Me.chkRAP = New System.Windows.Forms.CheckBox()
        Me.chkSize = New System.Windows.Forms.CheckBox()
        Me.chkIDX = New System.Windows.Forms.CheckBox()
        Me.rdoNone = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.numAgg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMTU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMulti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(336, 158)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(55, 28)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(399, 158)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(79, 28)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnDefaults
        '
        Me.btnDefaults.Location = New System.Drawing.Point(249, 158)
        Me.btnDefaults.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnDefaults.Name = "btnDefaults"
        Me.btnDefaults.Size = New System.Drawing.Size(79, 28)
        Me.btnDefaults.TabIndex = 2
        Me.btnDefaults.Text = "Defaults"
        Me.btnDefaults.UseVisualStyleBackColor = True
        '
        'chkTight
        '
        Me.chkTight.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkTight, resources.GetString("chkTight.HelpString"))
        Me.chkTight.Location = New System.Drawing.Point(19, 41)
        Me.chkTight.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkTight.Name = "chkTight"
        Me.HelpProvider1.SetShowHelp(Me.chkTight, True)
        Me.chkTight.Size = New System.Drawing.Size(62, 21)
        Me.chkTight.TabIndex = 3
        Me.chkTight.Text = "-tight"
        Me.chkTight.UseVisualStyleBackColor = True
        '
        'chkFlat
        '
        Me.chkFlat.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkFlat, resources.GetString("chkFlat.HelpString"))
        Me.chkFlat.Location = New System.Drawing.Point(125, 41)
        Me.chkFlat.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlat.Name = "chkFlat"
        Me.HelpProvider1.SetShowHelp(Me.chkFlat, True)
        Me.chkFlat.Size = New System.Drawing.Size(54, 21)
        Me.chkFlat.TabIndex = 4
        Me.chkFlat.Text = "-flat"
        Me.chkFlat.UseVisualStyleBackColor = True
        '
        'chkNoSys
        '
        Me.chkNoSys.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkNoSys, "删除所有 MPEG-4 系统轨道 并在文件中保留一个空的初始对象描述符, 以用于 MPEG-4 Level@Prof" & _
        "ile 指示.")
        Me.chkNoSys.Location = New System.Drawing.Point(125, 66)
        Me.chkNoSys.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkNoSys.Name = "chkNoSys"
        Me.HelpProvider1.SetShowHelp(Me.chkNoSys, True)
        Me.chkNoSys.Size = New System.Drawing.Size(77, 21)
        Me.chkNoSys.TabIndex = 5
        Me.chkNoSys.Text = "-no-sys"
        Me.chkNoSys.UseVisualStyleBackColor = True
        '
        'chkNoIOD
        '
        Me.chkNoIOD.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkNoIOD, "删除文件初始对象描述符.")
        Me.chkNoIOD.Location = New System.Drawing.Point(19, 66)
        Me.chkNoIOD.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkNoIOD.Name = "chkNoIOD"
        Me.HelpProvider1.SetShowHelp(Me.chkNoIOD, True)
        Me.chkNoIOD.Size = New System.Drawing.Size(75, 21)
        Me.chkNoIOD.TabIndex = 6
        Me.chkNoIOD.Text = "-no-iod"
        Me.chkNoIOD.UseVisualStyleBackColor = True
        '
        'chkCPRT
        '
        Me.chkCPRT.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkCPRT, "将版权添加到文件中.")
        Me.chkCPRT.Location = New System.Drawing.Point(19, 122)
        Me.chkCPRT.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkCPRT.Name = "chkCPRT"
        Me.HelpProvider1.SetShowHelp(Me.chkCPRT, True)
        Me.chkCPRT.Size = New System.Drawing.Size(59, 21)
        Me.chkCPRT.TabIndex = 7
        Me.chkCPRT.Text = "-cprt"
        Me.chkCPRT.UseVisualStyleBackColor = True
        '
        'rdoISMA
        '
        Me.rdoISMA.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.rdoISMA, resources.GetString("rdoISMA.HelpString"))
        Me.rdoISMA.Location = New System.Drawing.Point(84, 92)
        Me.rdoISMA.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rdoISMA.Name = "rdoISMA"
        Me.HelpProvider1.SetShowHelp(Me.rdoISMA, True)
        Me.rdoISMA.Size = New System.Drawing.Size(63, 21)
        Me.rdoISMA.TabIndex = 8
        Me.rdoISMA.Text = "-isma"
        Me.rdoISMA.UseVisualStyleBackColor = True
        '
        'rdo3GP
        '
        Me.rdo3GP.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.rdo3GP, resources.GetString("rdo3GP.HelpString"))
        Me.rdo3GP.Location = New System.Drawing.Point(151, 92)
        Me.rdo3GP.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rdo3GP.Name = "rdo3GP"
        Me.HelpProvider1.SetShowHelp(Me.rdo3GP, True)
        Me.rdo3GP.Size = New System.Drawing.Size(58, 21)
        Me.rdo3GP.TabIndex = 9
        Me.rdo3GP.Text = "-3gp"
        Me.rdo3GP.UseVisualStyleBackColor = True
        '
        'txtCRight
        '
        Me.txtCRight.Enabled = False
        Me.HelpProvider1.SetHelpString(Me.txtCRight, "-cprt 字符串.")
        Me.txtCRight.Location = New System.Drawing.Point(92, 122)
        Me.txtCRight.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtCRight.Name = "txtCRight"
        Me.HelpProvider1.SetShowHelp(Me.txtCRight, True)
        Me.txtCRight.Size = New System.Drawing.Size(119, 22)
        Me.txtCRight.TabIndex = 10
        Me.txtCRight.Text = "版权所有 2021, 公司名称"
        '
        'chkDref
        '
        Me.chkDref.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkDref, resources.GetString("chkDref.HelpString"))
        Me.chkDref.Location = New System.Drawing.Point(235, 42)
        Me.chkDref.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDref.Name = "chkDref"
        Me.HelpProvider1.SetShowHelp(Me.chkDref, True)
        Me.chkDref.Size = New System.Drawing.Size(60, 21)
        Me.chkDref.TabIndex = 16
        Me.chkDref.Text = "-dref"
        Me.chkDref.UseVisualStyleBackColor = True
        '
        'chkSBR
        '
        Me.chkSBR.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkSBR, resources.GetString("chkSBR.HelpString"))
        Me.chkSBR.Location = New System.Drawing.Point(235, 66)
        Me.chkSBR.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSBR.Name = "chkSBR"
        Me.HelpProvider1.SetShowHelp(Me.chkSBR, True)
        Me.chkSBR.Size = New System.Drawing.Size(55, 21)
        Me.chkSBR.TabIndex = 17
        Me.chkSBR.Text = "-sbr"
        Me.chkSBR.UseVisualStyleBackColor = True
        '
        'chkSBRx
        '
        Me.chkSBRx.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkSBRx, resources.GetString("chkSBRx.HelpString"))
        Me.chkSBRx.Location = New System.Drawing.Point(235, 94)
        Me.chkSBRx.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSBRx.Name = "chkSBRx"
        Me.HelpProvider1.SetShowHelp(Me.chkSBRx, True)
        Me.chkSBRx.Size = New System.Drawing.Size(61, 21)
        Me.chkSBRx.TabIndex = 18
        Me.chkSBRx.Text = "-sbrx"
        Me.chkSBRx.UseVisualStyleBackColor = True
        '
        'chkNoDrop
        '
        Me.chkNoDrop.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkNoDrop, resources.GetString("chkNoDrop.HelpString"))
        Me.chkNoDrop.Location = New System.Drawing.Point(312, 41)
        Me.chkNoDrop.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkNoDrop.Name = "chkNoDrop"
        Me.HelpProvider1.SetShowHelp(Me.chkNoDrop, True)
        Me.chkNoDrop.Size = New System.Drawing.Size(80, 21)
        Me.chkNoDrop.TabIndex = 19
        Me.chkNoDrop.Text = "-nodrop"
        Me.chkNoDrop.UseVisualStyleBackColor = True
        '
        'chkPacked
        '
        Me.chkPacked.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkPacked, "导入原始 MPEG-4 视频时, 强制将位流视为 AVI 打包位流的转储 (删除所有 n-vops 并将其导入为恒定" & _
        " FPS).")
        Me.chkPacked.Location = New System.Drawing.Point(312, 69)
        Me.chkPacked.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkPacked.Name = "chkPacked"
        Me.HelpProvider1.SetShowHelp(Me.chkPacked, True)
        Me.chkPacked.Size = New System.Drawing.Size(81, 21)
        Me.chkPacked.TabIndex = 20
        Me.chkPacked.Text = "-packed"
        Me.chkPacked.UseVisualStyleBackColor = True
        '
        'chkMpeg4
        '
        Me.chkMpeg4.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkMpeg4, "此选项强制 MPEG-4 流描述具有多种可用描述语法的格式 (QCELP, EVRC 和 SMV 音频).")
        Me.chkMpeg4.Location = New System.Drawing.Point(312, 97)
        Me.chkMpeg4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkMpeg4.Name = "chkMpeg4"
        Me.HelpProvider1.SetShowHelp(Me.chkMpeg4, True)
        Me.chkMpeg4.Size = New System.Drawing.Size(78, 21)
        Me.chkMpeg4.TabIndex = 21
        Me.chkMpeg4.Text = "-mpeg4"
        Me.chkMpeg4.UseVisualStyleBackColor = True
        '
        'chkAgg
        '
        Me.chkAgg.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkAgg, "聚合 IsoMedia 样本中的 N 个音频帧. 此选项仅对某些 3GP(2) 音频格式 (AMR, QCELP, EVRC" & _
        " 和 SMV 音频) 有效. 可接受的最大值为 15.")
        Me.chkAgg.Location = New System.Drawing.Point(235, 122)
        Me.chkAgg.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkAgg.Name = "chkAgg"
        Me.HelpProvider1.SetShowHelp(Me.chkAgg, True)
        Me.chkAgg.Size = New System.Drawing.Size(59, 21)
        Me.chkAgg.TabIndex = 22
        Me.chkAgg.Text = "-agg"
        Me.chkAgg.UseVisualStyleBackColor = True
        '
        'numAgg
        '
        Me.numAgg.Enabled = False
        Me.HelpProvider1.SetHelpString(Me.numAgg, "-agg 值.")
        Me.numAgg.Location = New System.Drawing.Point(312, 123)
        Me.numAgg.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.numAgg.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.numAgg.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numAgg.Name = "numAgg"
        Me.HelpProvider1.SetShowHelp(Me.numAgg, True)
        Me.numAgg.Size = New System.Drawing.Size(63, 22)
        Me.numAgg.TabIndex = 23
        Me.numAgg.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkMTU
        '
        Me.chkMTU.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkMTU, resources.GetString("chkMTU.HelpString"))
        Me.chkMTU.Location = New System.Drawing.Point(421, 42)
        Me.chkMTU.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkMTU.Name = "chkMTU"
        Me.HelpProvider1.SetShowHelp(Me.chkMTU, True)
        Me.chkMTU.Size = New System.Drawing.Size(58, 21)
        Me.chkMTU.TabIndex = 24
        Me.chkMTU.Text = "-mtu"
        Me.chkMTU.UseVisualStyleBackColor = True
        '
        'numMTU
        '
        Me.numMTU.Enabled = False
        Me.HelpProvider1.SetHelpString(Me.numMTU, "-mtu 值 (字节).")
        Me.numMTU.Location = New System.Drawing.Point(489, 39)
        Me.numMTU.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.numMTU.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numMTU.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numMTU.Name = "numMTU"
        Me.HelpProvider1.SetShowHelp(Me.numMTU, True)
        Me.numMTU.Size = New System.Drawing.Size(69, 22)
        Me.numMTU.TabIndex = 25
        Me.numMTU.Value = New Decimal(New Integer() {1450, 0, 0, 0})
        '
        'chkMulti
        '
        Me.chkMulti.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkMulti, resources.GetString("chkMulti.HelpString"))
        Me.chkMulti.Location = New System.Drawing.Point(421, 70)
        Me.chkMulti.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkMulti.Name = "chkMulti"
        Me.HelpProvider1.SetShowHelp(Me.chkMulti, True)
        Me.chkMulti.Size = New System.Drawing.Size(64, 21)
        Me.chkMulti.TabIndex = 26
        Me.chkMulti.Text = "-multi"
        Me.chkMulti.UseVisualStyleBackColor = True
        '
        'numMulti
        '
        Me.numMulti.Enabled = False
        Me.HelpProvider1.SetHelpString(Me.numMulti, "-multi 值 (毫秒).")
        Me.numMulti.Location = New System.Drawing.Point(489, 68)
        Me.numMulti.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.numMulti.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numMulti.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numMulti.Name = "numMulti"
        Me.HelpProvider1.SetShowHelp(Me.numMulti, True)
        Me.numMulti.Size = New System.Drawing.Size(69, 22)
        Me.numMulti.TabIndex = 27
        Me.numMulti.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'chkRate
        '
        Me.chkRate.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkRate, "当给定的 RTP 有效负载不存在默认值时, 以 Hz 为单位指定 rtp 的时钟速率. 大多数 AV 格式的默" & _
        "认速率是 90000Hz 或音频采样率.")
        Me.chkRate.Location = New System.Drawing.Point(421, 97)
        Me.chkRate.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkRate.Name = "chkRate"
        Me.HelpProvider1.SetShowHelp(Me.chkRate, True)
        Me.chkRate.Size = New System.Drawing.Size(60, 21)
        Me.chkRate.TabIndex = 28
        Me.chkRate.Text = "-rate"
        Me.chkRate.UseVisualStyleBackColor = True
        '
        'numRate
        '
        Me.numRate.Enabled = False
        Me.HelpProvider1.SetHelpString(Me.numRate, "-rate 值 (Hz).")
        Me.numRate.Location = New System.Drawing.Point(489, 96)
        Me.numRate.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.numRate.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numRate.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numRate.Name = "numRate"
        Me.HelpProvider1.SetShowHelp(Me.numRate, True)
        Me.numRate.Size = New System.Drawing.Size(69, 22)
        Me.numRate.TabIndex = 29
        Me.numRate.Value = New Decimal(New Integer() {90000, 0, 0, 0})
        '
        'chkCopy
        '
        Me.chkCopy.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkCopy, "强制将提示数据复制到提示轨道. 这样可以加快服务器端数据包的建立速度, 但会占用更多的磁盘空间."& _
        "")
        Me.chkCopy.Location = New System.Drawing.Point(421, 122)
        Me.chkCopy.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkCopy.Name = "chkCopy"
        Me.HelpProvider1.SetShowHelp(Me.chkCopy, True)
        Me.chkCopy.Size = New System.Drawing.Size(65, 21)
        Me.chkCopy.TabIndex = 30
        Me.chkCopy.Text = "-copy"
        Me.chkCopy.UseVisualStyleBackColor = True
        '
        'chkUnhint
        '
        Me.chkUnhint.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkUnhint, "从文件中删除所有提示轨道和 SDP 信息. 这可能很有用, 因为在提示文件时 MP4Box 不会删除任何现" & _
        "有的提示轨道.")
        Me.chkUnhint.Location = New System.Drawing.Point(569, 41)
        Me.chkUnhint.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkUnhint.Name = "chkUnhint"
        Me.HelpProvider1.SetShowHelp(Me.chkUnhint, True)
        Me.chkUnhint.Size = New System.Drawing.Size(74, 21)
        Me.chkUnhint.TabIndex = 31
        Me.chkUnhint.Text = "-unhint"
        Me.chkUnhint.UseVisualStyleBackColor = True
        '
        'chkHintMpeg4
        '
        Me.chkHintMpeg4.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkHintMpeg4, "尽可能强制使用 MPEG-4 通用有效载荷.")
        Me.chkHintMpeg4.Location = New System.Drawing.Point(569, 66)
        Me.chkHintMpeg4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkHintMpeg4.Name = "chkHintMpeg4"
        Me.HelpProvider1.SetShowHelp(Me.chkHintMpeg4, True)
        Me.chkHintMpeg4.Size = New System.Drawing.Size(78, 21)
        Me.chkHintMpeg4.TabIndex = 32
        Me.chkHintMpeg4.Text = "-mpeg4"
        Me.chkHintMpeg4.UseVisualStyleBackColor = True
        '
        'chkLATM
        '
        Me.chkLATM.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkLATM, "强制将 LATM 有效负载用于 MPEG-4 AAC.")
        Me.chkLATM.Location = New System.Drawing.Point(499, 122)
        Me.chkLATM.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkLATM.Name = "chkLATM"
        Me.HelpProvider1.SetShowHelp(Me.chkLATM, True)
        Me.chkLATM.Size = New System.Drawing.Size(61, 21)
        Me.chkLATM.TabIndex = 33
        Me.chkLATM.Text = "-latm"
        Me.chkLATM.UseVisualStyleBackColor = True
        '
        'chkStatic
        '
        Me.chkStatic.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkStatic, "启用静态 RTP 有效负载 ID (如 RTP 中指定的预定义 ID) 的使用. 默认情况下 MP4Box" & _
        " 始终使用动态有效载荷 ID, 因为某些播放器无法识别静态 ID.")
        Me.chkStatic.Location = New System.Drawing.Point(569, 94)
        Me.chkStatic.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkStatic.Name = "chkStatic"
        Me.HelpProvider1.SetShowHelp(Me.chkStatic, True)
        Me.chkStatic.Size = New System.Drawing.Size(68, 21)
        Me.chkStatic.TabIndex = 34
        Me.chkStatic.Text = "-static"
        Me.chkStatic.UseVisualStyleBackColor = True
        '
        'chkOCR
        '
        Me.chkOCR.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkOCR, resources.GetString("chkOCR.HelpString"))
        Me.chkOCR.Location = New System.Drawing.Point(656, 94)
        Me.chkOCR.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOCR.Name = "chkOCR"
        Me.HelpProvider1.SetShowHelp(Me.chkOCR, True)
        Me.chkOCR.Size = New System.Drawing.Size(55, 21)
        Me.chkOCR.TabIndex = 35
        Me.chkOCR.Text = "-ocr"
        Me.chkOCR.UseVisualStyleBackColor = True
        '
        'chkIOD
        '
        Me.chkIOD.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkIOD, "防止在 SDP 中生成类似 ISMA 的 IOD. MP4Box 会自动检测出模棱两可 (ISMA/non-IS" & _
        "MA) 的文件 但不可能完美地检测到. 不应将其与 -isma 选项一起使用.")
        Me.chkIOD.Location = New System.Drawing.Point(656, 41)
        Me.chkIOD.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkIOD.Name = "chkIOD"
        Me.HelpProvider1.SetShowHelp(Me.chkIOD, True)
        Me.chkIOD.Size = New System.Drawing.Size(54, 21)
        Me.chkIOD.TabIndex = 36
        Me.chkIOD.Text = "-iod"
        Me.chkIOD.UseVisualStyleBackColor = True
        '
        'chkRAP
        '
        Me.chkRAP.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkRAP, "向有效负载中的随机接入点发出信号.")
        Me.chkRAP.Location = New System.Drawing.Point(656, 66)
        Me.chkRAP.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkRAP.Name = "chkRAP"
        Me.HelpProvider1.SetShowHelp(Me.chkRAP, True)
        Me.chkRAP.Size = New System.Drawing.Size(56, 21)
        Me.chkRAP.TabIndex = 37
        Me.chkRAP.Text = "-rap"
        Me.chkRAP.UseVisualStyleBackColor = True
        '
        'chkSize
        '
        Me.chkSize.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkSize, "有效载荷中的信号 AU 大小.")
        Me.chkSize.Location = New System.Drawing.Point(569, 123)
        Me.chkSize.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSize.Name = "chkSize"
        Me.HelpProvider1.SetShowHelp(Me.chkSize, True)
        Me.chkSize.Size = New System.Drawing.Size(60, 21)
        Me.chkSize.TabIndex = 38
        Me.chkSize.Text = "-size"
        Me.chkSize.UseVisualStyleBackColor = True
        '
        'chkIDX
        '
        Me.chkIDX.AutoSize = True
        Me.HelpProvider1.SetHelpString(Me.chkIDX, "有效载荷中的信号 AU 序列号. ")
        Me.chkIDX.Location = New System.Drawing.Point(656, 123)
        Me.chkIDX.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkIDX.Name = "chkIDX"
        Me.HelpProvider1.SetShowHelp(Me.chkIDX, True)
        Me.chkIDX.Size = New System.Drawing.Size(52, 21)
        Me.chkIDX.TabIndex = 39
        Me.chkIDX.Text = "-idx"
        Me.chkIDX.UseVisualStyleBackColor = True
        '
        'rdoNone
        '
        Me.rdoNone.AutoSize = True
        Me.rdoNone.Checked = True
        Me.HelpProvider1.SetHelpString(Me.rdoNone, "禁用 -isma 和 3gp.")
        Me.rdoNone.Location = New System.Drawing.Point(19, 92)
        Me.rdoNone.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rdoNone.Name = "rdoNone"
        Me.HelpProvider1.SetShowHelp(Me.rdoNone, True)
        Me.rdoNone.Size = New System.Drawing.Size(61, 21)
        Me.rdoNone.TabIndex = 40
        Me.rdoNone.TabStop = True
        Me.rdoNone.Text = "无"
        Me.rdoNone.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(17, 11)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(203, 26)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "一般"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label2.Location = New System.Drawing.Point(220, 37)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(1, 98)
        Me.Label2.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(237, 11)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(156, 26)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "正在导入"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(408, 11)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(307, 26)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "提示"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label5.Location = New System.Drawing.Point(405, 37)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(1, 98)
        Me.Label5.TabIndex = 15
        '
        'frmAdvanced
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(725, 193)
        Me.Controls.Add(Me.rdoNone)
        Me.Controls.Add(Me.chkIDX)
        Me.Controls.Add(Me.chkSize)
        Me.Controls.Add(Me.chkRAP)
        Me.Controls.Add(Me.chkIOD)
        Me.Controls.Add(Me.chkOCR)
        Me.Controls.Add(Me.chkStatic)
        Me.Controls.Add(Me.chkLATM)
        Me.Controls.Add(Me.chkHintMpeg4)
        Me.Controls.Add(Me.chkUnhint)
        Me.Controls.Add(Me.chkCopy)
        Me.Controls.Add(Me.numRate)
        Me.Controls.Add(Me.chkRate)
        Me.Controls.Add(Me.numMulti)
        Me.Controls.Add(Me.chkMulti)
        Me.Controls.Add(Me.numMTU)
        Me.Controls.Add(Me.chkMTU)
        Me.Controls.Add(Me.numAgg)
        Me.Controls.Add(Me.chkAgg)
        Me.Controls.Add(Me.chkMpeg4)
        Me.Controls.Add(Me.chkPacked)
        Me.Controls.Add(Me.chkNoDrop)
        Me.Controls.Add(Me.chkSBRx)
        Me.Controls.Add(Me.chkSBR)
        Me.Controls.Add(Me.chkDref)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtCRight)
        Me.Controls.Add(Me.rdo3GP)
        Me.Controls.Add(Me.rdoISMA)
        Me.Controls.Add(Me.chkCPRT)
        Me.Controls.Add(Me.chkNoIOD)
        Me.Controls.Add(Me.chkNoSys)
        Me.Controls.Add(Me.chkFlat)
        Me.Controls.Add(Me.chkTight)
        Me.Controls.Add(Me.btnDefaults)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdvanced"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "高级"
        CType(Me.numAgg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMTU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMulti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
        ldr.FormResourceLoader.load_resources(Me)

    End Sub
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnDefaults As System.Windows.Forms.Button
    Friend WithEvents chkTight As System.Windows.Forms.CheckBox
    Friend WithEvents chkFlat As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoSys As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoIOD As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents chkCPRT As System.Windows.Forms.CheckBox
    Friend WithEvents rdoISMA As System.Windows.Forms.RadioButton
    Friend WithEvents rdo3GP As System.Windows.Forms.RadioButton
    Friend WithEvents txtCRight As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkDref As System.Windows.Forms.CheckBox
    Friend WithEvents chkSBR As System.Windows.Forms.CheckBox
    Friend WithEvents chkSBRx As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoDrop As System.Windows.Forms.CheckBox
    Friend WithEvents chkPacked As System.Windows.Forms.CheckBox
    Friend WithEvents chkMpeg4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAgg As System.Windows.Forms.CheckBox
    Friend WithEvents numAgg As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkMTU As System.Windows.Forms.CheckBox
    Friend WithEvents numMTU As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkMulti As System.Windows.Forms.CheckBox
    Friend WithEvents numMulti As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkRate As System.Windows.Forms.CheckBox
    Friend WithEvents numRate As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkCopy As System.Windows.Forms.CheckBox
    Friend WithEvents chkUnhint As System.Windows.Forms.CheckBox
    Friend WithEvents chkHintMpeg4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkLATM As System.Windows.Forms.CheckBox
    Friend WithEvents chkStatic As System.Windows.Forms.CheckBox
    Friend WithEvents chkOCR As System.Windows.Forms.CheckBox
    Friend WithEvents chkIOD As System.Windows.Forms.CheckBox
    Friend WithEvents chkRAP As System.Windows.Forms.CheckBox
    Friend WithEvents chkSize As System.Windows.Forms.CheckBox
    Friend WithEvents chkIDX As System.Windows.Forms.CheckBox
    Friend WithEvents rdoNone As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
