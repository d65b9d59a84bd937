''' <summary>
''' Checks that the advanced options and the main window's choices are kept in the program's
''' settings. Advanced builds an answer for Ui.Answering that edits the modal frmAdvanced and then
''' posts an OK or Cancel click. The first test follows OK, Cancel and Defaults through the saved
''' settings and the next mux command line. The second ends the program, starts it again to check
''' what was restored, then reverts to defaults.
''' </summary>
Public Class SettingsTests
    ''' <summary>
    ''' Read on the UI thread only: the first read of Default ties the save at exit to the calling
    ''' thread's My.Application.
    ''' </summary>
    Private Shared ReadOnly Property Settings As My_MP4Box_GUI.My.MySettings
        Get
            Return My_MP4Box_GUI.My.MySettings.Default
        End Get
    End Property

    ''' <summary>Answers frmAdvanced: the change is made, then OK or Cancel pressed once the tick is over.</summary>
    Private Shared Function Advanced(ByVal change As Action(Of frmAdvanced), ByVal bOk As Boolean) As Action(Of Form)
        Return Sub(f)
                   Dim dialog As frmAdvanced = CType(f, frmAdvanced)
                   change(dialog)
                   dialog.BeginInvoke(New Action(Sub() If bOk Then dialog.btnOk.PerformClick() Else dialog.btnCancel.PerformClick()))
               End Sub
    End Function

    <Fact>
    Public Sub AdvancedOptionsAreSavedOnOkOnlyReachTheCommandLineAndGoBackToDefaults()
        Dim shown As New List(Of String)
        Ui.Run(Sub()
                   Dim w As frmMain = Ui.Main
                   Ui.Answering({Advanced(Sub(d)
                                              d.chkTight.Checked = True
                                              d.chkCPRT.Checked = True
                                              d.txtCRight.Text = "Me"
                                              d.rdo3GP.Checked = True
                                          End Sub, True)}, Sub() w.mnuAdvanced.PerformClick())
                   Assert.True(Settings.Tight)
                   Assert.Equal("Me", Settings.strCPRT)
                   ' Choosing 3GP stores Format as 2; Defaults later sets it back to 0.
                   Assert.Equal(2, Settings.Format)
                   ' Cancel keeps nothing: neither the saved settings nor the next command line.
                   Ui.Answering({Advanced(Sub(d)
                                              d.chkFlat.Checked = True
                                              d.chkTight.Checked = False
                                              d.txtCRight.Text = "Nobody"
                                          End Sub, False)}, Sub() w.mnuAdvanced.PerformClick())
                   Assert.False(Settings.Flat)

                   ' The command line option is clicked on for this mux and clicked again in
                   ' Finally, so a failed assertion does not leave it changed for later tests.
                   w.mnuCommandLine.PerformClick()
                   Try
                       w.tabMain.SelectedTab = w.tabpMux
                       w.btnClear.PerformClick()
                       Ui.Drop(w.lstvMux, Media.Video)
                       Ui.Answering({CommandLineTests.Press(shown, False)}, Sub() w.btnMux.PerformClick())
                   Finally
                       w.mnuCommandLine.PerformClick()
                   End Try
                   Assert.StartsWith(" -3gp -tight", shown.Single())
                   Assert.Contains(" -cprt ""Me"" -add", shown.Single())

                   Ui.Answering({Advanced(Sub(d) d.btnDefaults.PerformClick(), True)}, Sub() w.mnuAdvanced.PerformClick())
                   Assert.False(Settings.Tight Or Settings.CPRT Or Settings.Flat)
                   Assert.Equal(0, Settings.Format)
                   Assert.Equal("版权所有 2021, 公司名称", Settings.strCPRT)
                   Assert.Equal(1450, Settings.intMtu)
               End Sub)
    End Sub

    <Fact>
    Public Sub SettingsAreKeptForTheNextStartAndRevertToDefaults()
        Ui.Run(Sub()
                   Dim w As frmMain = Ui.Main
                   ' Saving settings is on from the start, which the restart check below depends
                   ' on.
                   Assert.True(w.mnuSaveSettings.Checked)
                   w.Location = New Point(150, 120)
                   w.Size = New Size(700, 300)
                   w.mnuHint.PerformClick()
                   w.mnuKeepAll.PerformClick()
                   w.mnuHigh.PerformClick()
                   w.radioTime.Checked = True
                   w.numSize.Value = 650
                   w.numTime.Value = 45
                   Ui.Answering({Advanced(Sub(d) d.chkFlat.Checked = True, True)}, Sub() w.mnuAdvanced.PerformClick())
                   ' Exit closes the main window and ends the program's own loop; the next Ui.Run
                   ' starts the program again.
                   w.mnuExit.PerformClick()
                   Assert.True(w.IsDisposed)
               End Sub)
        Ui.Run(Sub()
                   ' The program's shutdown writes the settings to disk (when its own loop has
                   ' ended); the next start reads them from there.
                   Settings.Save()
                   ' Reload drops the in-memory values and reads the stored ones back, so the
                   ' checks below see only what was written.
                   Settings.Reload()
                   Dim w As frmMain = Ui.Main
                   Assert.Equal(New Point(150, 120), w.Location)
                   Assert.Equal(New Size(700, 300), w.Size)
                   Assert.True(w.mnuHint.Checked And w.mnuKeepAll.Checked)
                   Assert.True(w.mnuHigh.Checked)
                   Assert.False(w.mnuNormal.Checked)
                   Assert.True(w.radioTime.Checked)
                   Assert.Equal(650D, w.numSize.Value)
                   Assert.Equal(45D, w.numTime.Value)
                   ' The Flat choice made before exit is restored into frmAdvanced's default
                   ' instance.
                   Assert.True(My_MP4Box_GUI.My.MyProject.Forms.frmAdvanced.chkFlat.Checked)

                   ' Reverting asks for confirmation first; answering Yes resets the window and
                   ' every saved value checked below.
                   Assert.Equal({"这将重置所有保存的设置." & vbCrLf & vbCrLf & "重置?"}, Ui.Answering({DialogResult.Yes}, Sub() w.mnuRevertDefaults.PerformClick()))
                   Assert.Equal(New Point(100, 100), w.Location)
                   Assert.Equal(New Size(630, 232), w.Size)
                   Assert.False(w.mnuHint.Checked Or w.mnuKeepAll.Checked)
                   Assert.True(w.mnuNormal.Checked)
                   Assert.True(w.radioSize.Checked)
                   ' Split size and time return to their defaults of 700 and 60.
                   Assert.Equal(700, Settings.SplitSize)
                   Assert.Equal(60, Settings.SplitTime)
                   Assert.Equal(CInt(ProcessPriorityClass.Normal), Settings.Priority)
                   Assert.False(Settings.Flat)
               End Sub)
    End Sub
End Class
