Friend Module modShellAndWait
	Public ThreadPriority As System.Diagnostics.ProcessPriorityClass
	Public bqueueError As Boolean = False
	Public sMp4boxLog As String = String.Empty
	Public MP4BoxAndPath As String
	Public msLogFile As String
	Public msMP4boxLog As String
	Public bPaused As Boolean = False
	''' <summary>
	''' Indices 0 to 50, which is 51 elements.
	''' </summary>
	Public AudioDelay(50) As Integer
	Public AppPath As String = String.Empty
	Public Seconds As Integer = 0

	Public Const exeMP4Box As String = "MP4Box.exe"
	Public Const mcsLogFile As String = "mymp4box_gui.log"
	Public Const mcsMP4boxLog As String = "mp4box_log.log"
	Public bolHideMP4Box As Boolean = True

	''' <summary>
	''' 封装 Kernel32.PROCESS_INFORMATION 结构
	''' </summary>
	Structure PROCESS_INFORMATION
		' Kernel32.PROCESS_INFORMATION
		Public pProcess As Process
	End Structure

	''' <summary>
	''' 封装 Kernel32.STARTUPINFO 结构
	''' </summary>
	Private Structure STARTUPINFO
		Private iDummy As Integer
	End Structure

	''' <summary>
	''' udtShellAndWait ...
	''' </summary>
	Structure udtShellAndWait
		Dim sCommand As String
		Dim sArguments As String

		Dim bShellAndWaitRunning As Boolean
		Dim bNoTerminate As Boolean
		Dim lMilliseconds As Integer

		Dim bLogFile As Boolean
		Dim sLogFile As String
		Dim sMP4BoxLogFile As String
		Dim lMaxSize As Integer

		' 开始/停止 日期/时间值
		Dim dStart As Date
		Dim dFinish As Date
		Dim dDiff As Date
		Dim lSeconds As Long

		' 线程终止 ...
		Dim bTerminated As Boolean
		Dim dTerminated As Date

		' 进程信息和启动信息（已封装）
		Dim tProcess As PROCESS_INFORMATION
		Private tStart As STARTUPINFO

		' 线程输出
		Dim sThreadOutput As String
	End Structure

	Declare Sub Sleep Lib "kernel32" Alias "Sleep" (ByVal dwMilliseconds As Long)

	Private Const mclMaxDefault As Integer = 102400
	Private Const mclMillisecondsDefault As Integer = 500

	Private Const INFINITE As Long = -1

	Public mtShellAndWait As udtShellAndWait

	Public mtVideoFile As modFileInfo.udtVideoFile
	Public mtAudioFile As modFileInfo.udtAudioFile
	Public mtTextFile As modFileInfo.udtTextFile
	Public mtChapterFile As modFileInfo.udtChapterFile
	Public Shelled As Boolean
	Public CommandLine As String

	'shellandwait
	'****************************************************************************************************
	' 功能            : SHELLANDWAIT
	' 目的            : 执行一个程序，并等到它完成后再允许继续.
	' 参数            : 请参见 INTERNALSHELLANDWAIT 
	' 返回            : 整型 - 进程空闲时的返回值（如果适用）
	' 影响            : 扩展智能版本的 SHELL 命令
	' 增强            : 进程内存原理相关的
	' 依赖            : MODSHELLANDWAIT MODULE
	' 注意            : 内部函数 : _SHELLANDWAIT
	'****************************************************************************************************
	Public Function ShellAndWait(ByRef tShellAndWait As udtShellAndWait) As Boolean

		' 关闭日志
		sMp4boxLog = String.Empty

		' 设置开始日期/时间
		tShellAndWait.dStart = Now

		' 不要终止线程
		tShellAndWait.bTerminated = False

		' 缺省值, 500
		Dim milliseconds As Integer
		' Zero or negative falls back to 500; bNoTerminate overrides both with -1, and the result
		' is stored back into the caller's structure.
		milliseconds = tShellAndWait.lMilliseconds

		' 值为 0
		If milliseconds <= 0 Then
			milliseconds = mclMillisecondsDefault
		End If

		' 如果是无终止
		If tShellAndWait.bNoTerminate Then
			milliseconds = INFINITE
		End If

		tShellAndWait.lMilliseconds = milliseconds

		tShellAndWait.bShellAndWaitRunning = True
		Shelled = True
		' -----------------------------------------------------------------------

		' 设置进程对象; the previous run's process is released first
		If tShellAndWait.tProcess.pProcess IsNot Nothing Then tShellAndWait.tProcess.pProcess.Dispose()
		tShellAndWait.tProcess.pProcess = New Process
		' 使得事件可以在主窗体中被处理
		With tShellAndWait.tProcess.pProcess
			.EnableRaisingEvents = True
			' Redirecting output requires UseShellExecute False; the visible branch cannot capture
			' output, so sMp4boxLog stays empty there.
			If bolHideMP4Box Then
				.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
				.StartInfo.RedirectStandardOutput = True
				.StartInfo.UseShellExecute = False
				.StartInfo.CreateNoWindow = True

			Else
				.StartInfo.WindowStyle = ProcessWindowStyle.Normal
				.StartInfo.RedirectStandardOutput = False
				.StartInfo.UseShellExecute = True
				.StartInfo.CreateNoWindow = False


			End If
			' 命令（可执行文件）
			' The quotes the callers put around the path are taken off, since Process does not start a
			' quoted FileName.
			.StartInfo.FileName = tShellAndWait.sCommand.Trim(Chr(34))

			' 参数
			If String.IsNullOrEmpty(tShellAndWait.sArguments) = False Then
				.StartInfo.Arguments = tShellAndWait.sArguments
			End If

			' Nothing here catches a failed start, so the exception reaches the caller with
			' Shelled and bShellAndWaitRunning still True.
			.Start()

			' 等待直到执行可执行文件
			Dim lEP As Boolean = True
			Do While lEP
				' 得到每个行的输出和添加到一个日志变量
				If .StartInfo.RedirectStandardOutput Then
					' ReadLine blocks until a full line or end of stream, so one output line is
					' read per pass, and the loop goes on after the exit until all are read; at
					' end of stream it gives Nothing, which Trim turns into an empty string and is
					' skipped.
					tShellAndWait.sThreadOutput = .StandardOutput.ReadLine
					' InStr returns 0, which equals Nothing, when no match is found, so lines
					' containing "|" and blank lines are kept out of the log.
					If InStr(tShellAndWait.sThreadOutput, "|") = Nothing AndAlso Trim(tShellAndWait.sThreadOutput) <> String.Empty Then
						sMp4boxLog += Trim(tShellAndWait.sThreadOutput) & vbNewLine
					End If
				End If

				' 设置要使用的优先级, 过程调用
				' 给线程设置优先级（在运行时自动重置）
				Try
					' The priority is checked on every pass, so a change made to the process
					' elsewhere is put back to ThreadPriority.
					If .PriorityClass <> ThreadPriority Then
						.PriorityClass = ThreadPriority
					End If
				Catch ex As Exception
					' A process that has just ended has no priority to set, which is no error.
					If Not .HasExited Then MessageBox.Show("无法设置优先级: " & ex.Message, Application.ProductName & " " & Application.ProductVersion, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
				End Try


				' 如果线程是缩小的, 终止
				If tShellAndWait.bTerminated Then
					' ShellAndWaitTerminate sets this during DoEvents; the change is seen here
					' only when both calls are given the same structure variable, because the
					' structure is a value type passed ByRef.
					lEP = False
					Exit Do
				End If

				' 检查线程是否还在执行; output still unread is read first
				If .HasExited AndAlso (Not .StartInfo.RedirectStandardOutput OrElse .StandardOutput.EndOfStream) Then
					lEP = False
					Exit Do
				End If

				' Ok
				Application.DoEvents()
			Loop
		End With

		' -----------------------------------------------------------------------

		' 关闭外壳)
		Shelled = False

		' 退出
		tShellAndWait.bShellAndWaitRunning = False

		' 过滤文本
		sMp4boxLog = sMp4boxLog.Replace(vbTab, String.Empty)

		' 如果没有指示终止
		If tShellAndWait.bTerminated = False Then
			' 写入日志
			WriteLogFile(tShellAndWait)
		End If
		' 如果没有指示终止
		If tShellAndWait.bTerminated = False Then
			' Both logs are written only for runs that were not stopped; a stopped run is logged
			' once by ShellAndWaitTerminate instead.
			WriteMP4boxLog(tShellAndWait)
		End If

		' 前件完成, 没有异常处理?
		Return True

	End Function
	'****************************************************************************************************
	' 功能            : TERMINATE
	' 目的            : 强制中止一个正在运行的线程
	' 参数            : 请参见 SHELLANDWAIT 
	' 返回            : 布尔型 - False 就是不确定地执行
	' 影响            : N/A
	' 增强            : N/A
	' 依赖            : MODSHELLANDWAIT MODULE
	'****************************************************************************************************
	Public Function ShellAndWaitTerminate(ByRef tShellAndWait As udtShellAndWait) As Boolean

		' -----------------------------------------------------------------------
		' 添加了結構化异常处理
		Try

			' 没有指示线程终止时执行
			If tShellAndWait.bShellAndWaitRunning Then
				' 显示它, 在中止线程; a tool run hidden has no window to close, so it is killed
				If Not tShellAndWait.tProcess.pProcess.CloseMainWindow() Then tShellAndWait.tProcess.pProcess.Kill()

				' 设置销毁日期/时间
				tShellAndWait.bTerminated = True
				tShellAndWait.dTerminated = Now

				' 写入日志中 (终止过程中)
				WriteLogFileTerminated(tShellAndWait)

				' 返回值
				Return True
			End If

		Catch
			' 发生错误时执行 (因为杀进程不好使)
			Dim sError As String
			' On failure the error text replaces sCommand, so the log's command field records the
			' error instead of the executable.
			sError = "强制终止功能. " & Err.Number & ", " & Err.Description

			' 保存刚刚发生的错误
			tShellAndWait.sCommand = sError

			' 设置终止日期/时间
			tShellAndWait.bTerminated = True
			tShellAndWait.dTerminated = Now

			' 写日志文件
			WriteLogFile(tShellAndWait)
		End Try

	End Function
	'****************************************************************************************************
	' 功能            : WRITELOGFILE
	' 目的            : 将应用程序写入日志文件
	' 参数            :    tShellAndWait - 请参见 SHELLANDWAIT 
	' 返回            : 布尔型 - 默认是 TRUE
	' 影响            : N/A
	' 增强            : N/A
	' 依赖            : MODSHELLANDWAIT MODULE
	'****************************************************************************************************
	Private Function WriteLogFile(ByRef tShellAndWait As udtShellAndWait) As Boolean

		' 设置停止日期/时间
		tShellAndWait.dFinish = Now

		' 抄写其他值为当前线程调用
		tShellAndWait.dDiff = Date.FromOADate(tShellAndWait.dFinish.ToOADate - tShellAndWait.dStart.ToOADate)
		' dDiff keeps only the time part, e.g. 10:00:00 to 10:01:30 gives 90/86400 of a day, shown
		' as 00:01:30; a run of 24 hours or more wraps around.
		tShellAndWait.lSeconds = DateDiff(DateInterval.Second, tShellAndWait.dStart, tShellAndWait.dFinish)

		' 如果是自动删除
		If tShellAndWait.bLogFile Then
			' 取消日志
			KillLogFileIfTooBig(tShellAndWait)

			' 获取免费访问的文件句柄
			Dim lFn As Integer
			lFn = FreeFile()

			' 打开日志文件
			FileOpen(lFn, tShellAndWait.sLogFile, OpenMode.Append)

			' 将数据写入到日志文件中

			Print(lFn, "开始: " & Format(tShellAndWait.dStart, "general date") & ", ")
			Print(lFn, "结束: " & Format(tShellAndWait.dFinish, "general date") & ", ")

			' 如果出现有错误的话
			If (InStr(sMp4boxLog, "错误") Or InStr(sMp4boxLog, "error")) Then
				Print(lFn, "差异: " & Format(tShellAndWait.dDiff, "HH:mm:ss") & ", STATUS: 错误" & vbNewLine)
			Else
				Print(lFn, "差异: " & Format(tShellAndWait.dDiff, "HH:mm:ss") & ", " & "状态: 完成" & vbNewLine)
			End If

			Print(lFn, "命令行: ")
			' The -itags tool suffix is removed only when it matches exactly, including the
			' leading space; any other form is logged as is.
			PrintLine(lFn, tShellAndWait.sCommand & Replace(tShellAndWait.sArguments, " -itags tool=""" & Application.ProductName & " " & Application.ProductVersion & " <http://project-home.example>""", "") & vbNewLine)

			' 关闭文件
			FileClose(lFn)

			' 返回值
			Return True
		End If

	End Function

	''' <summary>
	''' 终止日志
	''' </summary>
	''' <param name="tShellAndWait">Structure type</param>
	''' <returns>boolean, default = True</returns>
	''' <remarks>Only called from this module</remarks>
	Private Function WriteLogFileTerminated(ByRef tShellAndWait As udtShellAndWait) As Boolean

		On Error GoTo ERR_WriteLogFileTerminated

		Dim lLnS As Integer
		lLnS = Len(Format(Now, "general date")) + 2

		' 如果是自动删除
		If tShellAndWait.bLogFile Then
			' 取消 If Log Too Big
			KillLogFileIfTooBig(tShellAndWait)

			' 访问免费的日志文件使用
			Dim lFn As Integer
			lFn = FreeFile()

			' 打开日志文件
			FileOpen(lFn, tShellAndWait.sLogFile, OpenMode.Append)

			' 写入数据到日志文件

			Print(lFn, "开始: " & Format(tShellAndWait.dStart, "general date") & ", ")
			Print(lFn, "结束: " & Format(tShellAndWait.dTerminated, "general date") & ", ")
			Print(lFn, "差异: " & Format(Date.FromOADate(tShellAndWait.dTerminated.ToOADate - tShellAndWait.dStart.ToOADate), "HH:mm:ss") & ", " & "状态: 已中止" & vbNewLine)

			Print(lFn, "命令行: ")
			PrintLine(lFn, tShellAndWait.sCommand & Replace(tShellAndWait.sArguments, " -itags tool=""" & Application.ProductName & " " & Application.ProductVersion & " <http://project-home.example>""", "") & vbNewLine)

			' 关闭文件
			FileClose(lFn)

			' 返回值
			Return True
		End If

		Exit Function

ERR_WriteLogFileTerminated:

	End Function

	''' <summary>
	''' I/O日志到文件 
	''' </summary>
	''' <param name="tShellAndWait">Structre type</param>
	''' <returns>布尔型, Default = True</returns>
	''' <remarks>Only calls to this module</remarks>
	Private Function KillLogFileIfTooBig(ByRef tShellAndWait As udtShellAndWait) As Boolean

		Dim lFn1 As Integer
		Dim lFN_MP4Box As Integer

		Dim lSize1 As Long
		Dim lSize_MP4Box As Long
		Dim lMaxSize As Long

		' 如果自动删除日志打开
		If tShellAndWait.bLogFile Then
			' 初始化
			If tShellAndWait.lMaxSize = Nothing Then
				' A size of zero selects the default limit of 102400 bytes.
				lMaxSize = mclMaxDefault
			Else
				lMaxSize = tShellAndWait.lMaxSize
			End If

			' 忽略所有错误
			On Error Resume Next

			' 检查日志文件大小
			lFn1 = FreeFile()
			' With Resume Next, a log file that cannot be opened leaves its size at 0, so it is
			' never deleted.
			FileOpen(lFn1, tShellAndWait.sLogFile, OpenMode.Input)

			lFN_MP4Box = FreeFile()
			FileOpen(lFN_MP4Box, tShellAndWait.sMP4BoxLogFile, OpenMode.Input)

			lSize1 = LOF(lFn1)
			lSize_MP4Box = LOF(lFN_MP4Box)
			FileClose(lFn1)
			FileClose(lFN_MP4Box)

			' 检查日志文件的大小
			If lSize1 > lMaxSize Then
				' Logs are deleted whole, not trimmed, and only before the next append, so a file
				' can exceed the limit by one entry.
				Kill(tShellAndWait.sLogFile)
				KillLogFileIfTooBig = True
			End If

			' Kill MP4Box 日志文件
			If lSize_MP4Box > lMaxSize Then
				Kill(tShellAndWait.sMP4BoxLogFile)
				KillLogFileIfTooBig = True
			End If
		End If
	End Function

	''' <summary>
	''' Write filter outputs to the user 
	''' </summary>
	''' <param name="tShellandWait">Structure type</param>
	''' <returns>boolean, default = True</returns>
	''' <remarks>只调用这个模块 </remarks>
	Private Function WriteMP4boxLog(ByRef tShellandWait As udtShellAndWait) As Boolean
		On Error GoTo ERR_WriteMP4boxLog

		' 设置停止日期/时间
		tShellandWait.dFinish = Now

		' 复制其他值为当前线程调用
		tShellandWait.dDiff = Date.FromOADate(tShellandWait.dFinish.ToOADate - tShellandWait.dStart.ToOADate)
		' dFinish is taken again here, so this log's end time can be slightly later than the main
		' log's.
		tShellandWait.lSeconds = DateDiff(DateInterval.Second, tShellandWait.dStart, tShellandWait.dFinish)

		' 如果是自动删除
		If tShellandWait.bLogFile Then
			' 调用杀日志
			KillLogFileIfTooBig(tShellandWait)

			' 获取免费使用的文件句柄
			Dim lFn As Integer
			lFn = FreeFile()

			' 打开 MP4Box 日志文件
			FileOpen(lFn, tShellandWait.sMP4BoxLogFile, OpenMode.Append)

			' 写入数据到MP4Box 日志
			Print(lFn, "开始: " & Format(tShellandWait.dStart, "general date") & ", ")
			Print(lFn, "结束: " & Format(tShellandWait.dFinish, "general date") & ", ")

			' 如果有错误
			If InStr(sMp4boxLog, "错误") Or InStr(sMp4boxLog, "error") Then
				Print(lFn, "差异: " & Format(tShellandWait.dDiff, "HH:mm:ss") & ", STATUS: 错误" & vbNewLine)
			Else
				Print(lFn, "差异: " & Format(tShellandWait.dDiff, "HH:mm:ss") & ", " & "状态: 完成" & vbNewLine)
			End If

			' 参数
			Print(lFn, sMp4boxLog & vbNewLine)
			FileClose(lFn)

			' 返回值
			Return True
		End If

ERR_WriteMP4boxLog:

	End Function

	''' <summary>
	''' 等待指定的时间间隔
	''' </summary>
	''' <param name="timeout">Double value</param>
	''' <returns>Boolean on successful timeout</returns>
	''' <remarks>在 Form_Load 被调用的事件 .</remarks>
	Public Function Wait(ByVal timeout As Double) As Boolean
		Dim comparedate As Date

		' Timeout is in milliseconds; the loop runs DoEvents at least once and keeps the window
		' responsive until the time passes.
		comparedate = Now.AddMilliseconds(timeout)

		Do
			Windows.Forms.Application.DoEvents()
		Loop While Now <= comparedate
	End Function
End Module
