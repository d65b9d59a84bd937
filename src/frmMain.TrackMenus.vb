' Menu event handlers that keep groups of checkable menu items mutually exclusive and copy menu
' choices into the form's per-row and form-wide settings. Language items write a two-letter ISO
' 639-1 code into lstLang at the position of each selected lstvMux row, so lstLang and lstvMux are
' used as parallel lists indexed by row. The title text box reads and writes lstTitle for the
' first selected row. The PAR items and the custom text box all feed the shared string sPAR, and
' each PAR click handler updates the check marks and sPAR together.
Imports Microsoft.Win32

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Processes Submenu Selecting"
    ''' <summary>
    ''' Checks exactly one of the six priority items and clears the other five, chosen by an exact,
    ''' case-sensitive match of Clicked against the Case captions. Any other string, including an
    ''' empty one, matches no Case, so every check mark stays as it was.
    ''' </summary>
    Private Sub SetPriority(ByVal Clicked As String)
        Select Case Clicked
            Case "实时"
                ' Each branch writes all six Checked flags, not just the new one, so the result
                ' does not depend on which item was checked before.
                mnuRealtime.Checked = True
                mnuHigh.Checked = False
                mnuAboveN.Checked = False
                mnuNormal.Checked = False
                mnuBelowN.Checked = False
                mnuIdle.Checked = False
            Case "高"
                mnuRealtime.Checked = False
                mnuHigh.Checked = True
                mnuAboveN.Checked = False
                mnuNormal.Checked = False
                mnuBelowN.Checked = False
                mnuIdle.Checked = False
            Case "高于正常"
                mnuRealtime.Checked = False
                mnuHigh.Checked = False
                mnuAboveN.Checked = True
                mnuNormal.Checked = False
                mnuBelowN.Checked = False
                mnuIdle.Checked = False
            Case "正常"
                mnuRealtime.Checked = False
                mnuHigh.Checked = False
                mnuAboveN.Checked = False
                mnuNormal.Checked = True
                mnuBelowN.Checked = False
                mnuIdle.Checked = False
            Case "低于正常"
                mnuRealtime.Checked = False
                mnuHigh.Checked = False
                mnuAboveN.Checked = False
                mnuNormal.Checked = False
                mnuBelowN.Checked = True
                mnuIdle.Checked = False
            Case "空闲"
                mnuRealtime.Checked = False
                mnuHigh.Checked = False
                mnuAboveN.Checked = False
                mnuNormal.Checked = False
                mnuBelowN.Checked = False
                mnuIdle.Checked = True
        End Select
    End Sub
#End Region
#Region "lang handlers"
    ''' <summary>
    ''' Every language handler below differs only in the two-letter ISO 639-1 code it stores. Adding
    ''' a language therefore means adding a menu item plus a handler of the same shape with its own
    ''' code.
    ''' </summary>
    Private Sub mnuLangENG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangENG.Click
        ' Every selected row gets the language; with nothing selected the loop body never runs.
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            ' lstLang is indexed by the ListView row's Index, so it must hold at least as many
            ' entries as lstvMux has rows, or this index is out of range. Assigning through the
            ' indexer replaces the entry rather than inserting one, so lstLang's length stays the
            ' same.
            Me.lstLang.Items(item.Index) = "en"
        Next

    End Sub

    Private Sub mnuLangSPA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangSPA.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "es"
        Next
    End Sub

    Private Sub mnuLangFRE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangFRE.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "fr"
        Next
    End Sub


    Private Sub mnuLangARA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangARA.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "ar"
        Next
    End Sub


    Private Sub mnuLangCHI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangCHI.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "zh"
        Next
    End Sub


    Private Sub mnuLangSCR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangSCR.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "hr"
        Next
    End Sub


    Private Sub mnuLangCZE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangCZE.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "cs"
        Next
    End Sub


    Private Sub mnuLangDUT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangDUT.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "nl"
        Next
    End Sub


    Private Sub mnuLangGER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangGER.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "de"
        Next
    End Sub

    Private Sub mnuLangGRE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangGRE.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "el"
        Next
    End Sub


    Private Sub mnuLangITA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangITA.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "it"
        Next
    End Sub


    Private Sub mnuLangJPN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangJPN.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "ja"
        Next
    End Sub


    Private Sub mnuLangKOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangKOR.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "ko"
        Next
    End Sub


    Private Sub mnuLangPOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangPOR.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "pt"
        Next
    End Sub


    Private Sub mnuLangRUM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangRUM.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "ro"
        Next
    End Sub


    Private Sub mnuLangRUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangRUS.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            ' All selected rows receive the same code in one pass. For example, with rows 0 and 2
            ' selected, lstLang entries 0 and 2 become ru and entry 1 is left alone.
            Me.lstLang.Items(item.Index) = "ru"
        Next
    End Sub


    Private Sub mnuLangSOM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangSOM.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "so"
        Next
    End Sub


    Private Sub mnuLangVIE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangVIE.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "vi"
        Next
    End Sub


    Private Sub mnuLangZUL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangZUL.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "zu"
        Next
    End Sub


    Private Sub mnuLangGLE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangGLE.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "ga"
        Next
    End Sub


    Private Sub mnuLangHUN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangHUN.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "hu"
        Next
    End Sub


    Private Sub mnuLangHIN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangHIN.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "hi"
        Next
    End Sub


    Private Sub mnuLangNOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangNOR.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "no"
        Next
    End Sub


    Private Sub mnuLangICE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangICE.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "is"
        Next
    End Sub


    Private Sub mnuLangSWE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangSWE.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "sv"
        Next
    End Sub


    Private Sub mnuLangDAN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangDAN.Click
        For Each item As ListViewItem In Me.lstvMux.SelectedItems
            Me.lstLang.Items(item.Index) = "da"
        Next
    End Sub
#End Region
#Region "title handlers"
    Private Sub mnuTXTTitle_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles mnuTXTTitle.Paint
        ' On Error Resume Next turns the lookup into a no-op when no row is selected.
        ' SelectedIndices.Item(0) then has no element, and the text box keeps whatever it showed
        ' before.
        On Error Resume Next
        ' Only the first selected row's title is shown, even when several rows are selected.
        ' Setting Text here raises TextChanged, which writes the same value straight back to
        ' lstTitle.
        Me.mnuTXTTitle.Text = Me.lstTitle.Items(Me.lstvMux.SelectedIndices.Item(0))
    End Sub

    Private Sub mnuTXTTitle_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTXTTitle.TextChanged
        On Error Resume Next
        ' Each edit is stored at once into the first selected row's lstTitle entry, so no separate
        ' confirm step is needed. With no selection, the error is skipped and the typed text is
        ' not stored in lstTitle.
        Me.lstTitle.Items(Me.lstvMux.SelectedIndices.Item(0)) = Me.mnuTXTTitle.Text
    End Sub
#End Region
#Region "PAR handlers"
    ''' <summary>
    ''' The eight PAR items act as a radio group: each click handler checks its own item, clears the
    ''' other seven, and then sets sPAR. This handler empties sPAR instead of storing a ratio.
    ''' </summary>
    Private Sub mnuPARNoChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPARNoChange.Click
        mnuPARNoChange.Checked = True
        mnuPARCustom.Checked = False
        mnuPARpalStandard.Checked = False
        mnuPARpalWideScreen.Checked = False
        mnuPARTwoPointThreeFivebyOne.Checked = False
        mnuPARntscStandard.Checked = False
        mnuPARntscWidescreen.Checked = False
        mnuPAROne2One.Checked = False
        sPAR = String.Empty
    End Sub

    Private Sub mnuPARWideScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPARpalWideScreen.Click
        mnuPARNoChange.Checked = False
        mnuPARCustom.Checked = False
        mnuPARpalStandard.Checked = False
        mnuPARpalWideScreen.Checked = True
        mnuPARTwoPointThreeFivebyOne.Checked = False
        mnuPARntscStandard.Checked = False
        mnuPARntscWidescreen.Checked = False
        mnuPAROne2One.Checked = False
        ' Ratios are kept verbatim as width:height text rather than as numbers. Here 16:11 is
        ' about 1.4545.
        sPAR = "16:11"
    End Sub

    Private Sub mnuPARStandard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPARpalStandard.Click
        mnuPARNoChange.Checked = False
        mnuPARCustom.Checked = False
        mnuPARpalStandard.Checked = True
        mnuPARpalWideScreen.Checked = False
        mnuPARTwoPointThreeFivebyOne.Checked = False
        mnuPARntscStandard.Checked = False
        mnuPARntscWidescreen.Checked = False
        mnuPAROne2One.Checked = False
        sPAR = "12:11"
    End Sub

    Private Sub mnuTwoPointThreeFivebyOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPARTwoPointThreeFivebyOne.Click
        mnuPARNoChange.Checked = False
        mnuPARCustom.Checked = False
        mnuPARpalStandard.Checked = False
        mnuPARpalWideScreen.Checked = False
        mnuPARTwoPointThreeFivebyOne.Checked = True
        mnuPARntscStandard.Checked = False
        mnuPARntscWidescreen.Checked = False
        mnuPAROne2One.Checked = False
        ' Unlike the integer pairs stored by the other items, this value has a decimal first term.
        ' Code reading sPAR therefore gets both forms as plain text.
        sPAR = "2.35:1"
    End Sub

    ''' <summary>
    ''' Clicking the custom entry only moves the check mark; sPAR keeps its previous value. The
    ''' box's TextChanged and Enter handlers are what copy its text into sPAR.
    ''' </summary>
    Private Sub mnutxtPARCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnutxtPARCustom.Click
        mnuPARNoChange.Checked = False
        mnuPARCustom.Checked = True
        mnuPARpalStandard.Checked = False
        mnuPARpalWideScreen.Checked = False
        mnuPARTwoPointThreeFivebyOne.Checked = False
        mnuPARntscStandard.Checked = False
        mnuPARntscWidescreen.Checked = False
        mnuPAROne2One.Checked = False
    End Sub

    Private Sub mnutxtPARCustom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles mnutxtPARCustom.KeyDown
        If e.KeyCode = Keys.Enter Then
            sPAR = mnutxtPARCustom.Text
            ' Enter commits the box text to sPAR and then closes mnuMainLang. Other keys leave the
            ' menu open, and their edits reach sPAR through TextChanged alone.
            mnuMainLang.Close()
        End If
    End Sub

    Private Sub mnutxtPARCustom_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles mnutxtPARCustom.Paint
        ' Repainting refreshes the box from sPAR, so after a preset click the box shows that
        ' preset's text, for example 40:33 after mnuPARntscWidescreen. This assignment raises
        ' TextChanged, which writes the same text back to sPAR with no net change.
        mnutxtPARCustom.Text = sPAR
    End Sub

    Private Sub mnutxtPARCustom_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnutxtPARCustom.TextChanged
        ' Every keystroke updates sPAR immediately. The check marks are left untouched, so typing
        ' does not move the check onto mnuPARCustom.
        sPAR = mnutxtPARCustom.Text
    End Sub

    Private Sub mnuPARntscWidescreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPARntscWidescreen.Click
        mnuPARNoChange.Checked = False
        mnuPARCustom.Checked = False
        mnuPARpalStandard.Checked = False
        mnuPARpalWideScreen.Checked = False
        mnuPARTwoPointThreeFivebyOne.Checked = False
        mnuPARntscStandard.Checked = False
        mnuPARntscWidescreen.Checked = True
        mnuPAROne2One.Checked = False
        sPAR = "40:33"
    End Sub

    Private Sub mnuPARntscStandard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPARntscStandard.Click
        mnuPARNoChange.Checked = False
        mnuPARCustom.Checked = False
        mnuPARpalStandard.Checked = False
        mnuPARpalWideScreen.Checked = False
        mnuPARTwoPointThreeFivebyOne.Checked = False
        mnuPARntscStandard.Checked = True
        mnuPARntscWidescreen.Checked = False
        mnuPAROne2One.Checked = False
        ' 10:11 and 40:33 differ by a factor of 4/3, since 10/11 × 4/3 = 40/33. The same factor
        ' separates the two mnuPARpal values: 12/11 × 4/3 = 48/33 = 16/11.
        sPAR = "10:11"
    End Sub

    Private Sub mnuPAROne2One_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPAROne2One.Click
        mnuPARNoChange.Checked = False
        mnuPARCustom.Checked = False
        mnuPARpalStandard.Checked = False
        mnuPARpalWideScreen.Checked = False
        mnuPARTwoPointThreeFivebyOne.Checked = False
        mnuPARntscStandard.Checked = False
        mnuPARntscWidescreen.Checked = False
        mnuPAROne2One.Checked = True
        ' 1:1 stores an explicit ratio text, so it differs from mnuPARNoChange, which empties sPAR
        ' instead.
        sPAR = "1:1"
    End Sub
#End Region

End Class
