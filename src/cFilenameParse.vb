''' <summary>
''' Splits a full file path into folder, file name, bare name and extension, and offers helpers for
''' trailing separators and for finding a file in a folder or its parents. Setting sFolderAndName
''' starts a chain: the folder is taken from the path, then setting sName derives the name without
''' extension, then setting sExt fills the three extension forms. Each setter depends on the field
''' the step before it wrote. The separator and period live in instance fields, defaulting to a
''' backslash and a period, and the backslash helpers test and add whichever separator is set.
''' </summary>
Public Class cFilenameParse
    Private mName As String = "cFilenameParse"
    Private msFolderAndName As String
    Private msFolder As String
    Private msName As String
    Private msNameAndExt As String
    Private msNameNoExt As String
    Private msExt As String
    Private msExtWithPeriod As String
    Private msExtNoPeriod As String
    ''' <summary>
    ''' The sExt setter compares the first character of a value with this text to decide whether the
    ''' extension already carries its period.
    ''' </summary>
    Private msPeriod As String = "."
    ''' <summary>
    ''' AddBackslash appends this text, and HasBackslash and RemoveBackslash test the last character
    ''' against it.
    ''' </summary>
    Private msSlash As String = "\"
    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property
    ' =========================================================================================================================
    Public Property sSlash() As String
        Get
            Return Me.msSlash
        End Get
        Set(ByVal value As String)
            Me.msSlash = value
        End Set
    End Property
    ' =========================================================================================================================
    Public Property sPeriod() As String
        Get
            Return Me.msPeriod
        End Get
        Set(ByVal value As String)
            Me.msPeriod = value
        End Set
    End Property
    ' =========================================================================================================================
    Public WriteOnly Property sFolderAndName() As String
        Set(ByVal value As String)
            ' Stored first because GetFolder and GetName read this field; for C:\v\clip.mp4 the
            ' folder becomes C:\v and the name clip.mp4, whose setter fills in the rest.
            Me.msFolderAndName = value
            Me.msFolder = Me.GetFolder()
            Me.sName = Me.GetName()
        End Set
    End Property
    ' =========================================================================================================================
    Public ReadOnly Property sNameAndExt() As String
        Get
            Return Me.msNameAndExt
        End Get
    End Property
    ' =========================================================================================================================
    Public ReadOnly Property sNameNoExt() As String
        Get
            Return Me.msNameNoExt
        End Get
    End Property
    ' =========================================================================================================================
    Public ReadOnly Property sExtNoPeriod() As String
        Get
            Return msExtNoPeriod
        End Get
    End Property
    ' =========================================================================================================================
    Public ReadOnly Property sExtWithPeriod() As String
        Get
            Return Me.msExtWithPeriod
        End Get
    End Property
    ' =========================================================================================================================
    Public Property sExt() As String
        Get
            Return Me.msExt
        End Get
        Set(ByVal value As String)
            ' Path.GetExtension returns the form with its period, so .mp4 takes the first branch
            ' and gives msExt and msExtNoPeriod as mp4; a value of mp4 given directly gains the
            ' period instead. Nothing or empty clears all three.
            If Not String.IsNullOrEmpty(value) Then
                If Left(value, 1) = Me.msPeriod Then
                    Me.msExtWithPeriod = value
                    Me.msExt = Mid(Me.msExtWithPeriod, 2)
                    Me.msExtNoPeriod = Me.msExt
                Else
                    Me.msExt = value
                    Me.msExtNoPeriod = Me.msExt
                    Me.msExtWithPeriod = Me.msPeriod & Me.msExt
                End If
            Else
                Me.msExtWithPeriod = String.Empty
                Me.msExt = String.Empty
                Me.msExtNoPeriod = String.Empty
            End If
        End Set
    End Property
    ' =========================================================================================================================
    Public Property sName() As String
        Get
            Return Me.msName
        End Get
        Set(ByVal value As String)
            Me.msName = value
            ' msNameAndExt must hold the name before GetNameNoExt and GetExt run, since both read
            ' it; clip.mp4 gives clip and then .mp4.
            Me.msNameAndExt = Me.msName
            Me.msNameNoExt = Me.GetNameNoExt()
            Me.sExt = Me.GetExt()
        End Set
    End Property
    ' =========================================================================================================================
    Public ReadOnly Property sFolder() As String
        Get
            Return Me.msFolder
        End Get
    End Property
    ' =========================================================================================================================
    Private Function GetFolder(Optional ByVal vntFolderAndName As Object = Nothing) As String
        ' A supplied argument replaces the stored path, so later calls that pass nothing work on
        ' it too.
        If Not vntFolderAndName Is Nothing Then
            Me.msFolderAndName = vntFolderAndName
        End If
        ' Nothing or an empty path yields an empty folder instead of being passed to
        ' Path.GetDirectoryName.
        If Not String.IsNullOrEmpty(Me.msFolderAndName) Then
            Return System.IO.Path.GetDirectoryName(Me.msFolderAndName)
        Else
            Return String.Empty
        End If
    End Function
    ' =========================================================================================================================
    Private Function GetName(Optional ByVal vntFolderAndName As Object = Nothing) As String
        If Not vntFolderAndName Is Nothing Then
            Me.msFolderAndName = vntFolderAndName
        End If
        If Not String.IsNullOrEmpty(Me.msFolderAndName) Then
            Return System.IO.Path.GetFileName(Me.msFolderAndName)
        Else
            Return String.Empty
        End If
    End Function
    ' =========================================================================================================================
    Private Function GetNameNoExt() As String
        Return System.IO.Path.GetFileNameWithoutExtension(Me.msNameAndExt)
    End Function
    ' =========================================================================================================================
    Public Function AddBackslash(Optional ByVal vntFolder As Object = Nothing) As String
        Dim sFolder As String
        If vntFolder Is Nothing Then
            sFolder = Me.sFolder
        Else
            sFolder = vntFolder
        End If
        ' An empty folder is returned unchanged, so no lone separator is produced; C:\v becomes
        ' C:\v\ while C:\v\ stays as it is.
        If Not sFolder = String.Empty Then
            If Me.HasBackslash(sFolder) = False Then
                sFolder = sFolder & Me.sSlash
            End If
        End If
        Return sFolder
    End Function
    ' =========================================================================================================================
    Public Function RemoveBackslash(Optional ByVal vntFolder As Object = Nothing) As String
        Dim sFolder As String
        If vntFolder Is Nothing Then
            sFolder = Me.sFolder
        Else
            sFolder = vntFolder
        End If
        ' At most one trailing separator is removed, and only where HasBackslash agrees, so C:\
        ' becomes C: while an empty string or a single character comes back as given.
        If Me.HasBackslash(sFolder) Then
            If Right(sFolder, 1) = Me.sSlash Then
                sFolder = Left(sFolder, Len(sFolder) - 1)
            End If
        End If
        Return sFolder
    End Function
    ' =========================================================================================================================
    Private Function GetExt() As String
        Return System.IO.Path.GetExtension(Me.msNameAndExt)
    End Function
    ' =========================================================================================================================
    Public Function HasBackslash(Optional ByVal vntFolder As Object = Nothing) As Boolean
        Dim sFolder As String
        Dim bHas As Boolean
        If vntFolder Is Nothing Then
            sFolder = Me.sFolder
        Else
            sFolder = vntFolder
        End If
        ' Lengths 0 and 1 both leave the result False, so a lone separator is not reported as
        ' ending in one; only longer strings have their last character tested.
        If Len(sFolder) = 0 Then
        ElseIf Len(sFolder) > 1 Then
            If Right(sFolder, 1) = Me.sSlash Then
                bHas = True
            End If
        End If
        Return bHas
    End Function
    ' =========================================================================================================================
    Public Function AppPath() As String
        Dim sPath As String
        sPath = AppDomain.CurrentDomain.BaseDirectory
        ' BaseDirectory is passed as an argument, so the separator check works on it rather than
        ' on this instance's folder.
        sPath = AddBackslash(sPath)
        Return sPath
    End Function
    ' =========================================================================================================================
    Public Function FindFileInFolderOrParent(ByVal sFileNameWithPath As String, ByRef bNotFound As Boolean) As String
        ' ------------------------------------------------------------------------------------------------------------------------
        ' Purpose:          This method checks for a file.  If it is missing, the parent folders are checked.
        '
        ' Example usage:    sPath = FindFileInFolderOrParent("c:\file.txt", bNotFound)
        '                   If bNotFound Then do not proceed.
        ' Input parameters: sFileName   String  Filename with path, or a file name.
        '                   bNotFound   Boolean File wasn't found
        ' Return value:     String.
        ' Date:             02/27/2009 - (02/27/2009)
        ' Date modified:    02/27/2009 - (02/27/2009)
        ' ------------------------------------------------------------------------------------------------------------------------
        Dim oFile As cFilenameParse = New cFilenameParse
        ' A separate default instance supplies the backslash helpers, so this method uses the
        ' default backslash separator whatever sSlash this instance holds; bNotFound is cleared
        ' before any test.
        bNotFound = False
        If System.IO.File.Exists(sFileNameWithPath) Then
            Return sFileNameWithPath
        End If
        Dim sFolder, sFileName, sVolumn As String
        sFileName = System.IO.Path.GetFileName(sFileNameWithPath)
        sFolder = System.IO.Path.GetDirectoryName(sFileNameWithPath)
        ' The root ends the upward search; for a bare file name the folder and the root are both
        ' empty.
        sVolumn = System.IO.Path.GetPathRoot(sFileNameWithPath)
        sFolder = oFile.AddBackslash(sFolder)
        ' Trace for a missing C:\a\b\f.txt: the search tries C:\a\b\, then C:\a\, then C:\, and
        ' stops when the folder without its separator equals the root, since C:\ and the root both
        ' compare as C:. The comparison ignores letter case.
        While Not System.IO.File.Exists(sFolder & sFileName)
            ' The root, or no folder at all for a bare name, has no parent left to try.
            If oFile.RemoveBackslash(sFolder).ToUpper = oFile.RemoveBackslash(sVolumn).ToUpper Then Exit While
            sFolder = System.IO.Path.GetDirectoryName(oFile.RemoveBackslash(sFolder))
            sFolder = oFile.AddBackslash(sFolder)
            ' A hit in a parent returns that folder's path, not the input path.
            If System.IO.File.Exists(sFolder & sFileName) Then
                Return sFolder & sFileName
            End If
        End While
        ' When no folder holds the file, the input path comes back unchanged with bNotFound set,
        ' so callers must test the flag.
        bNotFound = True
        Return sFileNameWithPath
    End Function
End Class
