Public Class frmAdvanced

    Private Sub frmAdvanced_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call LoadAdvSettings()

    End Sub

    ''' <summary>
    ''' Flips the text box's enabled state instead of reading Checked, so the two stay matched only
    ''' if they start matched. Every real change of Checked flips it once, including changes made by
    ''' LoadAdvSettings and btnDefaults.
    ''' </summary>
    Private Sub chkCPRT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCPRT.CheckedChanged
        If txtCRight.Enabled = True Then
            txtCRight.Enabled = False
        Else
            txtCRight.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same flip pattern as chkCPRT, here for numAgg.
    ''' </summary>
    Private Sub chkAgg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAgg.CheckedChanged
        If numAgg.Enabled = True Then
            numAgg.Enabled = False
        Else
            numAgg.Enabled = True
        End If
    End Sub

    Private Sub chkMTU_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMTU.CheckedChanged
        If numMTU.Enabled = True Then
            numMTU.Enabled = False
        Else
            numMTU.Enabled = True
        End If
    End Sub

    Private Sub chkMulti_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMulti.CheckedChanged
        If numMulti.Enabled = True Then
            numMulti.Enabled = False
        Else
            numMulti.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same flip pattern for numRate; setting Checked to its current value raises no event
    ''' and so causes no flip.
    ''' </summary>
    Private Sub chkRate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRate.CheckedChanged
        If numRate.Enabled = True Then
            numRate.Enabled = False
        Else
            numRate.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Closing a modal dialog without setting DialogResult makes ShowDialog return Cancel. The
    ''' saved options are loaded back first, so the cancelled choices are not used or saved.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Call LoadAdvSettings()
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Call SaveAdvSettings()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefaults.Click
        ' Me.Controls holds only the form's direct children, so checkboxes placed inside a panel
        ' or group box are not reset.
        For Each c As Control In Me.Controls
            ' Matches the exact type only, so a control derived from CheckBox is skipped.
            If c.GetType Is GetType(CheckBox) Then
                ' Unchecking any of the five gating boxes raises CheckedChanged and flips the
                ' enabled state of its input.
                CType(c, CheckBox).Checked = False
            End If
        Next
        ' Maps to Format 0 when the settings are saved.
        rdoNone.Checked = True
        txtCRight.Text = "版权所有 2021, 公司名称"
        ' NumericUpDown.Value throws ArgumentOutOfRangeException if the value is outside Minimum
        ' to Maximum, so these defaults must stay within each control's range.
        numAgg.Value = 1
        numMTU.Value = 1450
        numMulti.Value = 100
        numRate.Value = 90000
    End Sub

    Public Sub LoadAdvSettings()
        With My.Settings

            chkAgg.Checked = .Agg
            chkCopy.Checked = .Copy
            chkCPRT.Checked = .CPRT
            chkDref.Checked = .Dref
            chkFlat.Checked = .Flat
            chkHintMpeg4.Checked = .HintMpeg4
            chkIDX.Checked = .Idx
            chkIOD.Checked = .Iod
            chkLATM.Checked = .Latm
            chkMpeg4.Checked = .Mpeg4
            chkMTU.Checked = .Mtu
            chkMulti.Checked = .Multi
            chkNoDrop.Checked = .NoDrop
            chkNoIOD.Checked = .NoIOD
            chkNoSys.Checked = .NoSys
            chkOCR.Checked = .Ocr
            chkPacked.Checked = .Packed
            chkRAP.Checked = .Rap
            chkRate.Checked = .Rate
            chkSBR.Checked = .Sbr
            chkSBRx.Checked = .Sbrx
            chkSize.Checked = .Size
            chkStatic.Checked = .HintStatic
            chkTight.Checked = .Tight
            chkUnhint.Checked = .Unhint

            txtCRight.Text = .strCPRT
            ' Stored values go through the same range check, so a setting outside the control's
            ' range stops the load here.
            numAgg.Value = .intAgg
            numMTU.Value = .intMtu
            numMulti.Value = .intMulti
            numRate.Value = .intRate

            ' Any Format value other than 0, 1 or 2 leaves the current radio selection as it is.
            Select Case .Format

                Case 0
                    rdoNone.Checked = True
                Case 1
                    rdoISMA.Checked = True
                Case 2
                    rdo3GP.Checked = True

            End Select

        End With


    End Sub

    Public Sub SaveAdvSettings()
        With My.Settings


            .Agg = chkAgg.Checked
            .Copy = chkCopy.Checked
            .CPRT = chkCPRT.Checked
            .Dref = chkDref.Checked
            .Flat = chkFlat.Checked
            .HintMpeg4 = chkHintMpeg4.Checked
            .Idx = chkIDX.Checked
            .Iod = chkIOD.Checked
            .Latm = chkLATM.Checked
            .Mpeg4 = chkMpeg4.Checked
            .Mtu = chkMTU.Checked
            .Multi = chkMulti.Checked
            .NoDrop = chkNoDrop.Checked
            .NoIOD = chkNoIOD.Checked
            .NoSys = chkNoSys.Checked
            .Ocr = chkOCR.Checked
            .Packed = chkPacked.Checked
            .Rap = chkRAP.Checked
            .Rate = chkRate.Checked
            .Sbr = chkSBR.Checked
            .Sbrx = chkSBRx.Checked
            .Size = chkSize.Checked
            .HintStatic = chkStatic.Checked
            .Tight = chkTight.Checked
            .Unhint = chkUnhint.Checked

            .strCPRT = txtCRight.Text
            ' CInt rounds a Decimal to the nearest whole number, with ties going to the even
            ' number, so a value of 2.5 would be stored as 2.
            .intAgg = CInt(numAgg.Value)
            .intMtu = CInt(numMTU.Value)
            .intMulti = CInt(numMulti.Value)
            .intRate = CLng(numRate.Value)

            ' If no radio button is checked, Format keeps its earlier value.
            If rdoNone.Checked = True Then
                .Format = 0
            ElseIf rdoISMA.Checked = True Then
                .Format = 1
            ElseIf rdo3GP.Checked = True Then
                .Format = 2
            End If

        End With

    End Sub
End Class
