''' <summary>Small media files made with ffmpeg when the tests start.</summary>
Public Module Media
    ''' <summary>
    ''' Module fields initialise in the order they are written. Folder therefore exists before any
    ''' file is made, Clip comes before Clip2 and Subbed, and Subtitles comes before Subbed, so
    ''' reordering these lines would break them.
    ''' </summary>
    Public ReadOnly Folder As String = MakeFolder()
    ''' <summary>
    ''' Four seconds of 25 fps test pattern, with a keyframe every 5 frames.
    ''' </summary>
    Public ReadOnly Video As String = Make("video.mp4", "-f lavfi -i testsrc=size=160x120:rate=25 -t 4 -c:v libx264 -g 5")
    Public ReadOnly Audio As String = Make("audio.m4a", "-f lavfi -i sine=frequency=440 -t 4 -c:a aac")
    ''' <summary>
    ''' Two seconds of video and tone; joining it with its copy gives the roughly 4-second results
    ''' the tests expect.
    ''' </summary>
    Public ReadOnly Clip As String = Make("clip.mp4", "-f lavfi -i testsrc=size=160x120:rate=25 -f lavfi -i sine=frequency=300 -t 2 -c:v libx264 -g 5 -c:a aac")
    Public ReadOnly Subtitles As String = Text("subtitles.srt", "1" & vbLf & "00:00:00,000 --> 00:00:01,000" & vbLf & "Hello" & vbLf & vbLf)
    Public ReadOnly Clip2 As String = Copy(Clip, "clip2.mp4")
    Public ReadOnly WideClip As String = Make("wide.mp4", "-f lavfi -i testsrc=size=320x240:rate=25 -t 1 -c:v libx264 -g 5")
    Public ReadOnly Avi As String = Make("movie.avi", "-f lavfi -i testsrc=size=160x120:rate=25 -f lavfi -i sine=frequency=600 -t 1 -c:v mpeg4 -c:a libmp3lame")
    ''' <summary>
    ''' Copies the clip's streams and adds the SRT as a mov_text track, which becomes the third
    ''' stream.
    ''' </summary>
    Public ReadOnly Subbed As String = Make("subbed.mp4", "-i """ & Clip & """ -i """ & Subtitles & """ -map 0 -map 1 -c copy -c:s mov_text")
    ''' <summary>
    ''' At 200 kbit/s for 130 seconds the video alone comes to about 3.2 MB, enough for a size split
    ''' of 1 to make several parts; the noise keeps the encoder near that rate.
    ''' </summary>
    Public ReadOnly LongClip As String = Make("long.mp4", "-f lavfi -i testsrc=size=160x120:rate=25,noise=alls=60:allf=t -f lavfi -i sine=frequency=500 -t 130 -c:v libx264 -preset ultrafast -b:v 200k -g 25 -c:a aac")

    Private Function MakeFolder() As String
        ' A GUID in the folder name keeps repeated or parallel runs from sharing files.
        Dim sFolder As String = Path.Combine(Path.GetTempPath(), "mp4box-gui-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(sFolder)
        Return sFolder
    End Function

    Public Function Copy(ByVal sSource As String, ByVal sName As String) As String
        Dim sPath As String = Path.Combine(Folder, sName)
        ' An existing file of the same name is overwritten.
        File.Copy(sSource, sPath, True)
        Return sPath
    End Function

    ''' <summary>A log beside the program, or "" while there is none.</summary>
    Public Function LogText(ByVal sName As String) As String
        Dim sPath As String = Path.Combine(Application.StartupPath, sName)
        ' A missing log reads as empty, so tests can take its length or substrings before any run
        ' has written it.
        Return If(File.Exists(sPath), File.ReadAllText(sPath), "")
    End Function

    Public Function Text(ByVal sName As String, ByVal sContent As String) As String
        Dim sPath As String = Path.Combine(Folder, sName)
        File.WriteAllText(sPath, sContent)
        Return sPath
    End Function

    Public Function Make(ByVal sName As String, ByVal sArgs As String) As String
        Dim sPath As String = Path.Combine(Folder, sName)
        ' With -y ffmpeg overwrites, and with -loglevel error it prints only errors, so a failed
        ' make still returns the path.
        Tool("ffmpeg", "-hide_banner -loglevel error -y " & sArgs & " """ & sPath & """")
        Return sPath
    End Function

    ''' <summary>Runs ffmpeg or ffprobe and gives what it printed.</summary>
    Public Function Tool(ByVal sProgram As String, ByVal sArgs As String) As String
        Dim info As New ProcessStartInfo(sProgram, sArgs) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(info)
            ' Output is read to the end before WaitForExit, so a full pipe cannot stall the child
            ' process.
            Dim sOutput As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return sOutput.Trim()
        End Using
    End Function

    ''' <summary>ffprobe's entries for a file, one line a stream, e.g. Probe(f, "stream=codec_type").</summary>
    Public Function Probe(ByVal sFile As String, ByVal sEntries As String) As String()
        ' csv=p=0 drops the section name, so each stream gives one line of comma-separated values,
        ' which callers split on commas.
        Return Tool("ffprobe", "-v error -show_entries " & sEntries & " -of csv=p=0 """ & sFile & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function
End Module
