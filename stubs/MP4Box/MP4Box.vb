' Stand-in for MP4Box (GPAC), which no package registry reachable here serves. It reads only the
' options that My MP4Box GUI writes and hands the work to Debian's ffmpeg and ffprobe:
'   -add "file:fps=..:delay=..:lang=..:name=..:par=..:disabled" and -chap file, with -new out: mux
'       (fps applies to raw video streams, as in MP4Box; -chap and .txt files are OGM chapter text)
'   -cat file ... -new out: join
'   -splits KB, -split seconds, -splitx start:end file: numbered parts beside it (name_001.ext)
'   -raw ID, -srt ID, -aviraw video|audio file: one track to name_trackID.ext or name_video.ext
'   -itags tool=... and -cprt text: the output's encoding-tool and copyright tags
' Accepted and ignored, since ffmpeg cannot express them: the hdlr, group and layer track options,
' -keepall, -isma, -3gp, -ipod, -tight, -flat, -no-iod, -no-sys, -dref, -nodrop, -sbr, -sbrx,
' -packed, -mpeg4, -agg, -unhint, and -hint with -mtu, -multi, -rate, -copy, -iod, -rap, -static,
' -latm, -ocr, -size and -idx.
' Progress lines hold "|"; a failure prints a line holding "error" and exits non-zero.
Imports System.Globalization
Imports System.Text

''' <summary>
''' Handles an MP4Box-style command line by building ffmpeg and ffprobe runs. Run collects the
''' options into lists and then picks one action: a split or extract option wins over -cat, and -cat
''' wins over -add and -chap. Each action turns its inputs into an ffmpeg argument list and uses
''' ffprobe for stream sizes and durations. FFmpeg adds fixed leading flags, prints a "task: |" line
''' and then one line per out_time progress report, and throws with the last stderr line when ffmpeg
''' exits non-zero. Main turns any exception into an "error:" line and exit code 1.
''' </summary>
Module MP4Box

    Private ReadOnly Invariant As CultureInfo = CultureInfo.InvariantCulture

    Function Main(ByVal args() As String) As Integer
        Try
            Run(args)
            Return 0
        Catch ex As Exception
            Console.WriteLine("error: " & ex.Message)
            Return 1
        End Try
    End Function

    Private Sub Run(ByVal args() As String)
        Dim adds As New List(Of String), chapters As New List(Of String), cats As New List(Of String)
        Dim sOut As String = Nothing, sInput As String = Nothing, sMode As String = Nothing, sValue As String = Nothing
        Dim tags As New List(Of String)
        Dim i As Integer = 0
        While i < args.Length
            Select Case args(i)
                Case "-add" : i += 1 : adds.Add(args(i))
                Case "-chap" : i += 1 : chapters.Add(args(i))
                Case "-cat" : i += 1 : cats.Add(args(i))
                Case "-new" : i += 1 : sOut = args(i)
                Case "-itags" : i += 1 : tags.AddRange({"-metadata", "encoding_tool=" & Mid(args(i), InStr(args(i), "=") + 1)})
                Case "-cprt" : i += 1 : tags.AddRange({"-metadata", "copyright=" & args(i)})
                Case "-splits", "-split", "-splitx", "-raw", "-srt", "-aviraw" : sMode = args(i) : i += 1 : sValue = args(i)
                Case "-agg", "-mtu", "-multi", "-rate" : i += 1
                Case Else
                    If Not args(i).StartsWith("-") Then sInput = args(i)
            End Select
            i += 1
        End While
        If sMode IsNot Nothing Then
            If sInput Is Nothing OrElse Not File.Exists(sInput) Then Throw New FileNotFoundException("no such input file: " & sInput)
            If sMode.StartsWith("-split") Then Split(sMode, sValue, sInput) Else Extract(sMode, sValue, sInput)
        ElseIf cats.Count > 0 Then
            Join(cats, If(sOut, sInput), tags)
        ElseIf adds.Count > 0 Or chapters.Count > 0 Then
            Mux(adds, chapters, If(sOut, sInput), tags)
        Else
            Throw New ArgumentException("nothing to do")
        End If
    End Sub

    ''' <summary>Splits "file:opt=value:flag" into the file (key "") and its options.</summary>
    Private Function ParseAdd(ByVal sAdd As String) As Dictionary(Of String, String)
        Dim parts() As String = sAdd.Split(":"c)
        Dim opts As New Dictionary(Of String, String)
        Dim sKey As String = ""
        opts(sKey) = parts(0)
        For j As Integer = 1 To parts.Length - 1
            Dim iEq As Integer = parts(j).IndexOf("="c)
            If iEq > 0 Then
                sKey = parts(j).Substring(0, iEq)
                opts(sKey) = parts(j).Substring(iEq + 1)
            ElseIf parts(j) = "disabled" Then
                opts(parts(j)) = ""
            Else
                ' A colon inside a value, as in par=16:11 or a drive letter
                opts(sKey) &= ":" & parts(j)
            End If
        Next
        Return opts
    End Function

    Private Sub Mux(ByVal adds As List(Of String), ByVal chapters As List(Of String), ByVal sOut As String, ByVal tags As List(Of String))
        Dim ff As New List(Of String), maps As New List(Of String), meta As New List(Of String)
        Dim iInput As Integer = 0, iStream As Integer = 0
        For Each sAdd As String In adds
            Dim opts As Dictionary(Of String, String) = ParseAdd(sAdd)
            Dim sFile As String = opts("")
            Dim sExt As String = Path.GetExtension(sFile).ToLowerInvariant()
            If sExt = ".txt" Then chapters.Add(sFile) : Continue For
            If opts.ContainsKey("delay") Then ff.AddRange({"-itsoffset", (Val(opts("delay")) / 1000).ToString(Invariant)})
            If opts.ContainsKey("fps") AndAlso IsNumeric(opts("fps")) AndAlso {".264", ".h264", ".26l", ".h26l", ".263", ".h263", ".cmp", ".m4v", ".m1v", ".m2v"}.Contains(sExt) Then ff.AddRange({"-r", opts("fps")})
            ff.AddRange({"-i", sFile})
            maps.AddRange({"-map", CStr(iInput)})
            Dim streams() As String = Probe(sFile, Nothing, "stream=index,width,height")
            Dim sLang As String = If(opts.ContainsKey("lang"), Iso639(opts("lang")), Nothing)
            For Each sStream As String In streams
                If sLang IsNot Nothing Then meta.AddRange({"-metadata:s:" & iStream, "language=" & sLang})
                If opts.ContainsKey("name") Then meta.AddRange({"-metadata:s:" & iStream, "handler_name=" & opts("name")})
                If opts.ContainsKey("disabled") Then meta.AddRange({"-disposition:" & iStream, "0"})
                Dim size() As String = sStream.Split(","c)
                If opts.ContainsKey("par") AndAlso size.Length = 3 Then
                    Dim par() As String = opts("par").Split(":"c)
                    Dim dAspect As Double = Val(size(1)) * Val(par(0)) / (Val(size(2)) * Val(par(1)))
                    meta.AddRange({"-aspect:" & iStream, dAspect.ToString(Invariant)})
                End If
                iStream += 1
            Next
            iInput += 1
        Next
        If chapters.Count > 0 Then
            ff.AddRange({"-i", ChapterMetadata(chapters(0))})
            maps.AddRange({"-map_chapters", CStr(iInput)})
        End If
        ff.AddRange(maps)
        ff.AddRange({"-c", "copy", "-c:s", "mov_text"})
        ff.AddRange(meta)
        ff.AddRange(tags)
        ff.Add(sOut)
        FFmpeg("Muxing " & Path.GetFileName(sOut), ff)
        Console.WriteLine("Saved " & sOut)
    End Sub

    ''' <summary>OGM chapter text (CHAPTER01=00:00:00.000, CHAPTER01NAME=...) as an ffmpeg metadata file.</summary>
    Private Function ChapterMetadata(ByVal sFile As String) As String
        Dim starts As New List(Of Double), names As New List(Of String)
        For Each sLine As String In File.ReadAllLines(sFile)
            Dim iEq As Integer = sLine.IndexOf("="c)
            If iEq < 0 Then Continue For
            If sLine.Substring(0, iEq).EndsWith("NAME") Then
                names.Add(sLine.Substring(iEq + 1))
            Else
                starts.Add(TimeSpan.Parse(sLine.Substring(iEq + 1), Invariant).TotalMilliseconds)
            End If
        Next
        Dim sb As New StringBuilder(";FFMETADATA1" & vbLf)
        For j As Integer = 0 To starts.Count - 1
            Dim dEnd As Double = If(j + 1 < starts.Count, starts(j + 1), starts(j) + 1)
            sb.Append("[CHAPTER]" & vbLf & "TIMEBASE=1/1000" & vbLf & "START=" & starts(j) & vbLf & "END=" & dEnd & vbLf)
            If j < names.Count Then sb.Append("title=" & names(j) & vbLf)
        Next
        Dim sMeta As String = Path.GetTempFileName()
        File.WriteAllText(sMeta, sb.ToString())
        Return sMeta
    End Function

    ''' <summary>Two-letter ISO 639-1 codes become the three-letter codes MP4 stores, from Debian's iso-codes.</summary>
    Private Function Iso639(ByVal sLang As String) As String
        If sLang.Length <> 2 Then Return sLang
        Dim codes As XDocument = XDocument.Load("/usr/share/xml/iso-codes/iso_639-2.xml")
        Dim entry = codes.Descendants("iso_639_entry").FirstOrDefault(Function(x) CStr(x.Attribute("iso_639_1_code")) = sLang)
        Return If(entry Is Nothing, sLang, CStr(entry.Attribute("iso_639_2T_code")))
    End Function

    Private Sub Join(ByVal cats As List(Of String), ByVal sOut As String, ByVal tags As List(Of String))
        Dim sList As String = Path.GetTempFileName()
        File.WriteAllLines(sList, cats.Select(Function(s) "file '" & s.Replace("'", "'\''") & "'"))
        Dim ff As New List(Of String) From {"-f", "concat", "-safe", "0", "-i", sList, "-map", "0", "-c", "copy", "-c:s", "mov_text"}
        ff.AddRange(tags)
        ff.Add(sOut)
        FFmpeg("Appending " & cats.Count & " files", ff)
        Console.WriteLine("Saved " & sOut)
    End Sub

    ''' <summary>The start of the names written beside the input: its folder and name, then "_".</summary>
    Private Function OutputBase(ByVal sInput As String) As String
        Return Path.Combine(Path.GetDirectoryName(Path.GetFullPath(sInput)), Path.GetFileNameWithoutExtension(sInput)) & "_"
    End Function

    Private Sub Split(ByVal sMode As String, ByVal sValue As String, ByVal sInput As String)
        Dim sBase As String = OutputBase(sInput)
        Dim sExt As String = Path.GetExtension(sInput)
        Select Case sMode
            Case "-split"
                FFmpeg("Splitting", New List(Of String) From {"-i", sInput, "-map", "0", "-c", "copy", "-f", "segment", "-segment_time", sValue, "-segment_start_number", "1", "-reset_timestamps", "1", sBase & "%03d" & sExt})
            Case "-splitx"
                Dim range() As String = sValue.Split(":"c)
                FFmpeg("Extracting range", New List(Of String) From {"-ss", range(0), "-i", sInput, "-t", CStr(Val(range(1)) - Val(range(0))), "-map", "0", "-c", "copy", sBase & "001" & sExt})
            Case Else
                ' -splits: ffmpeg stops each part at the size limit; the next part starts where it ended.
                Dim dTotal As Double = Val(Probe(sInput, Nothing, "format=duration")(0))
                Dim dStart As Double = 0
                Dim iPart As Integer = 1
                While dStart < dTotal - 0.05
                    Dim sPart As String = sBase & iPart.ToString("000") & sExt
                    FFmpeg("Splitting part " & iPart, New List(Of String) From {"-ss", dStart.ToString(Invariant), "-i", sInput, "-map", "0", "-c", "copy", "-fs", CStr(CLng(Val(sValue) * 1024)), sPart})
                    Dim dPart As Double = Val(Probe(sPart, Nothing, "format=duration")(0))
                    If dPart <= 0 Then Throw New InvalidOperationException("part " & iPart & " is empty")
                    dStart += dPart
                    iPart += 1
                End While
        End Select
        Console.WriteLine("Split " & sInput)
    End Sub

    Private Sub Extract(ByVal sMode As String, ByVal sValue As String, ByVal sInput As String)
        Dim sBase As String = OutputBase(sInput)
        Dim sSelect As String
        If sMode = "-aviraw" Then
            sSelect = If(sValue = "audio", "a:0", "v:0")
            sBase &= sValue
        Else
            sSelect = "i:" & sValue
            sBase &= "track" & sValue
        End If
        Dim codecs() As String = Probe(sInput, sSelect, "stream=codec_name")
        If codecs.Length = 0 Then Throw New ArgumentException("no track " & sValue & " in " & sInput)
        Dim sFormat As String = codecs(0)
        If sMode = "-srt" Then sFormat = "srt"
        Dim known As New Dictionary(Of String, String()) From {
            {"h264", {"h264", "h264"}}, {"hevc", {"hevc", "hevc"}}, {"mpeg4", {"cmp", "m4v"}}, {"aac", {"aac", "adts"}},
            {"mp3", {"mp3", "mp3"}}, {"ac3", {"ac3", "ac3"}}, {"srt", {"srt", "srt"}}, {"mov_text", {"srt", "srt"}}}
        Dim target() As String = If(known.ContainsKey(sFormat), known(sFormat), {sFormat, sFormat})
        Dim sCodec As String = If(target(1) = "srt", "srt", "copy")
        FFmpeg("Extracting track " & sValue, New List(Of String) From {"-i", sInput, "-map", "0:" & sSelect, "-c", sCodec, "-f", target(1), sBase & "." & target(0)})
        Console.WriteLine("Extracted " & sBase & "." & target(0))
    End Sub

    Private Function Quote(ByVal sArg As String) As String
        Return """" & sArg.Replace("\", "\\").Replace("""", "\""") & """"
    End Function

    Private Function Start(ByVal sProgram As String, ByVal args As IEnumerable(Of String)) As Process
        Dim info As New ProcessStartInfo(sProgram, String.Join(" ", args.Select(AddressOf Quote)))
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.RedirectStandardError = True
        Return Process.Start(info)
    End Function

    ''' <summary>Runs ffprobe and gives one line for each stream (or the format) it reports.</summary>
    Private Function Probe(ByVal sFile As String, ByVal sSelect As String, ByVal sEntries As String) As String()
        Dim args As New List(Of String) From {"-v", "error", "-show_entries", sEntries, "-of", "csv=p=0"}
        If sSelect IsNot Nothing Then args.AddRange({"-select_streams", sSelect})
        args.Add(sFile)
        Dim p As Process = Start("ffprobe", args)
        Dim sOutput As String = p.StandardOutput.ReadToEnd()
        Dim sErrors As String = p.StandardError.ReadToEnd()
        p.WaitForExit()
        If p.ExitCode <> 0 Then Throw New IOException(Trim(sErrors))
        Return sOutput.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) s.Trim()).Where(Function(s) s <> "").ToArray()
    End Function

    Private Sub FFmpeg(ByVal sTask As String, ByVal args As List(Of String))
        args.InsertRange(0, {"-hide_banner", "-nostdin", "-y", "-nostats", "-progress", "pipe:1"})
        Console.WriteLine(sTask & ": |")
        Dim p As Process = Start("ffmpeg", args)
        Dim errors As New StringBuilder()
        AddHandler p.ErrorDataReceived, Sub(sender, e) If e.Data IsNot Nothing Then SyncLock errors : errors.AppendLine(e.Data) : End SyncLock
        p.BeginErrorReadLine()
        Dim sLine As String = p.StandardOutput.ReadLine()
        While sLine IsNot Nothing
            If sLine.StartsWith("out_time=") Then Console.WriteLine(sTask & ": | " & sLine.Substring(9))
            sLine = p.StandardOutput.ReadLine()
        End While
        p.WaitForExit()
        If p.ExitCode <> 0 Then
            Dim lines() As String = errors.ToString().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Throw New IOException(sTask & " failed: " & If(lines.Length > 0, lines(lines.Length - 1).Trim(), "ffmpeg exit " & p.ExitCode))
        End If
    End Sub

End Module
