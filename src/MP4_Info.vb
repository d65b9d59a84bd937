Imports System.IO
Imports System.Security.AccessControl
Imports Microsoft.Win32
Imports System.Security.Permissions

''' <summary>
''' Values are set explicitly. Max is 8, the number of members before it.
''' </summary>
Public Enum InfoKind As UInteger
    Name = 0
    Text = 1
    Measure = 2
    Options = 3
    NameText = 4
    MeasureText = 5
    Info = 6
    HowTo = 7
    Max = 8
End Enum

''' <summary>
''' Max is 4, the number of members before it.
''' </summary>
Public Enum InfoOptions As UInteger
    ShowInInform = 0
    Reserved = 1
    ShowInSupported = 2
    TypeOfValue = 3
    Max = 4
End Enum

''' <summary>
''' Max is 7, the number of members before it.
''' </summary>
Public Enum StreamKind As UInteger
    General = 0
    Visual = 1
    Audio = 2
    Text = 3
    Chapters = 4
    Image = 5
    Menu = 6
    Max = 7
End Enum

Module modFileInfo

    ''' <summary>
    ''' Every field is a String, so sizes, rates and durations are held as text. A new instance
    ''' holds Nothing in each field.
    ''' </summary>
    Public Structure udtVideoFile
        Dim TrackID As String ' Track ID in container
        Dim FileName As String ' Name of file used for track
        Dim Format As String 'H.264, VC-1 etc'
        Dim FormatInfo As String 'MPEG-4 Visual' 
        Dim FormatProfile As String 'Core'
        Dim DAR As String 'Display Aspect Ratio'
        Dim Standard As String 'PAL or NTSC
        Dim FileSize As String
        Dim Duration As String
        Dim BitRate As String 'bit/s - actual bitrate'	
        Dim Width As String
        Dim Height As String
        Dim Resolution As String
        Dim FrameRate As String
        Dim ScanType As String 'Progressive or Interlaced'
    End Structure

    Public Structure udtAudioFile
        Dim TrackID As String
        Dim FileName As String
        Dim Format As String 'AAC, AC-3, DTS etc''
        Dim FormatInfo As String 'Advanced Audio Codec'		
        Dim FormatProfile As String 'Main, LC etc
        Dim FileSize As String
        Dim Duration As String
        Dim BitRate As String
        Dim BitRateMode As String 'CBR or VBR
        Dim Channels As String
        Dim SamplingRate As String
        Dim Language As String 'probably ISO-639-2, 3 letter code'
    End Structure


    Public Structure udtTextFile
        Dim TrackID As String
        Dim FileName As String
        Dim Format As String 'timed text format (tx3g), ? further options
        Dim StreamType As String 'private stream, etc
        Dim Language As String 'probably ISO-639-2, 3 letter code'
    End Structure


    Public Structure udtChapterFile
        Dim TrackID As String
        Dim FileName As String
        Dim Format As String 'timed text format (tx3g), ? further options
        Dim StreamType As String 'private stream, etc
        ''' <summary>
        ''' This field is Friend, while Dim makes the other fields Public in a Structure. Language
        ''' here cannot be seen outside the assembly.
        ''' </summary>
        Friend Language As String
    End Structure


End Module
