''' <summary>
''' Shows a command line that the user can copy to the clipboard or run. Running it also copies it,
''' stores it in CommandLine and enables frmMain's timeShell2 timer before closing. Window size and
''' position come from My.Settings on load, and are written back on closing only while frmMain's
''' save-settings menu item is checked.
''' </summary>
Public Class frmCommandLine

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click

        On Error Resume Next

        Clipboard.SetText(txtCommandLine.Text)

        Me.Close()

    End Sub

    Private Sub btnRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRun.Click

        ' Errors are skipped, so a clipboard failure still lets the value be stored, the timer
        ' started and the form closed.
        On Error Resume Next

        Clipboard.SetText(txtCommandLine.Text)

        CommandLine = txtCommandLine.Text

        With frmMain

            .timeShell2.Enabled = True

        End With

        Me.Close()

    End Sub

    Private Sub frmCommandLine_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If frmMain.mnuSaveSettings.Checked = True Then
            With My.Settings

                .frmCommandLinePos = New System.Drawing.Point(Me.Location.X, Me.Location.Y)

                .frmCommandLineSize = New System.Drawing.Size(Me.Size.Width, Me.Size.Height)

            End With
        End If

    End Sub

    Private Sub frmCommandLine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Size = My.Settings.frmCommandLineSize

        Me.Location = My.Settings.frmCommandLinePos

    End Sub

End Class
