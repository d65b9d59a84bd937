Public Class BGAbout
    Private msProductName As String
    Private msVersion As String
    ' ========================================================================================================================
    Public Property ProductName() As String
        Get
            Return Me.msProductName
        End Get
        Set(ByVal value As String)
            Me.msProductName = value
        End Set
    End Property
    ' ========================================================================================================================
    Public Property Version() As String
        Get
            Return Me.msVersion
        End Get
        Set(ByVal value As String)
            Me.msVersion = value
        End Set
    End Property
    ' ========================================================================================================================
    Public Sub New()
        ' Name and version come from the running assembly file's version resource, so the caption
        ' follows whatever version attributes the build stamps.
        Dim oFileVersionInfo As FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
        Me.ProductName = oFileVersionInfo.ProductName
        ' This takes the file version rather than the product version, so the caption shows the
        ' number stamped on the file.
        Me.Version = oFileVersionInfo.FileVersion
        oFileVersionInfo = Nothing
    End Sub
    ' ========================================================================================================================
    Public Sub About(ByVal frm As Form)
        Dim cCreatedBy As String = "此程序由 zh_translator 汉化:"
        Dim sMessage As String
        Dim cWebSite As String = "http://www.translator-site.example"
        ' The year range ends at the current year, read when About runs, so the end year advances
        ' without a rebuild.
        sMessage = "版权所有 (c) 2009-" & Format(Today, "yyyy") & "         " & vbCrLf
        ' Two line breaks leave a blank line between the author and the credits.
        sMessage = sMessage & "Sample Author" & vbCrLf & vbCrLf
        sMessage = sMessage & cCreatedBy & vbCrLf
        sMessage = sMessage & cWebSite
        ' The caption reads the properties rather than the version resource, so any value assigned
        ' after construction is what gets shown.
        MessageBox.Show(sMessage, Me.ProductName & " " & Me.Version, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub
End Class
