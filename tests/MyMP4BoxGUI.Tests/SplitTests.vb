''' <summary>
''' Splits a long clip by size, by time and by a start-to-end range, and checks the messages that
''' refuse bad input. Parts finds the outputs by their long_0 prefix in name order. SplitInto
''' deletes earlier parts before each split, so every count reflects only the latest run; it also
''' requires that the split opens no box.
''' </summary>
Public Class SplitTests
    Private Shared Function Parts() As String()
        Return Directory.GetFiles(Media.Folder, "long_0*.mp4").OrderBy(Function(s) s).ToArray()
    End Function

    Private Shared Sub SplitInto(ByVal w As frmMain, ByVal radio As RadioButton)
        For Each sPart As String In Parts()
            File.Delete(sPart)
        Next
        radio.Checked = True
        ' An empty result means the split showed no message and opened no file dialog.
        Assert.Empty(Ui.Answering({}, Sub() w.btnSplit.PerformClick()))
    End Sub

    <Fact>
    Public Sub SplitBySizeByTimeAndByRangeMakeTheirParts()
        Ui.Run(Sub()
                   Dim w As frmMain = Ui.Main
                   w.tabMain.SelectedTab = w.tabpSplit
                   Assert.Empty(Ui.Answering({Media.LongClip}, Sub() w.btnSplitOpen.PerformClick()))
                   Assert.Equal(Media.LongClip, w.txtSplitOpen.Text)
                   ' A size of 1 must give three to five parts, each no larger than 1 MiB plus
                   ' 100000 bytes of slack.
                   w.numSize.Value = 1
                   SplitInto(w, w.radioSize)
                   Dim bySize() As String = Parts()
                   Assert.InRange(bySize.Length, 3, 5)
                   Assert.All(bySize, Sub(s) Assert.InRange(New FileInfo(s).Length, 1, 1024 * 1024 + 100000))
                   ' A time of 1 gives parts of about 60 s, checked as 55 to 65 s for the first
                   ' one, and three parts in all.
                   w.numTime.Value = 1
                   SplitInto(w, w.radioTime)
                   Assert.Equal(3, Parts().Length)
                   Assert.InRange(Val(Media.Probe(Parts()(0), "format=duration")(0)), 55, 65)
                   ' A range from 10 s to 30 s gives a single part of about 20 s, checked as 19 to
                   ' 21.5 s.
                   w.maskStartDuration.Text = "000010"
                   w.maskedEndDuration.Text = "000030"
                   SplitInto(w, w.radioExtractDuration)
                   Assert.Single(Parts())
                   Assert.InRange(Val(Media.Probe(Parts()(0), "format=duration")(0)), 19, 21.5)
               End Sub)
    End Sub

    <Fact>
    Public Sub SplitRefusesARangePastTheEndOrBackwardsAndAFileSmallerThanTheSize()
        Ui.Run(Sub()
                   Dim w As frmMain = Ui.Main
                   w.tabMain.SelectedTab = w.tabpSplit
                   ' Dropping the clip on the text box fills in its path, just as the open button
                   ' does.
                   Ui.Drop(w.txtSplitOpen, Media.LongClip)
                   Assert.Equal(Media.LongClip, w.txtSplitOpen.Text)
                   w.radioExtractDuration.Checked = True
                   w.maskStartDuration.Text = "000010"
                   ' An end at five minutes lies past the clip's end and is refused.
                   w.maskedEndDuration.Text = "000500"
                   Assert.Equal({"选择的持续时间大于文件的持续时间."}, Ui.Answering({DialogResult.OK}, Sub() w.btnSplit.PerformClick()))
                   ' An end equal to the start is refused with the same message as a backwards
                   ' range.
                   w.maskedEndDuration.Text = "000010"
                   Assert.Equal({"开始分割时间不能大于结束分割时间."}, Ui.Answering({DialogResult.OK}, Sub() w.btnSplit.PerformClick()))
                   w.radioSize.Checked = True
                   ' A part size of 700 is larger than the whole clip, so the split is refused.
                   w.numSize.Value = 700
                   Assert.Equal({"文件大小小于选择的大小."}, Ui.Answering({DialogResult.OK}, Sub() w.btnSplit.PerformClick()))
               End Sub)
    End Sub
End Class
