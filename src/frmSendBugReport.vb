''' <summary>
''' Dialog that sends the typed report text with the typed reply address through SMTP_EMail, then
''' closes with OK; Cancel closes it without sending.
''' </summary>
Public Class frmSendBugReport

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        ' With either box empty, the click does nothing and the dialog stays open.
        If Me.txtBody.Text <> "" And Me.txtBugFrom.Text <> "" Then

            Dim oEmail As SMTP_EMail = New SMTP_EMail
            oEmail.sendMessage(Me.txtBugFrom.Text, Me.txtBody.Text)
            oEmail = Nothing
            Me.txtBody.Text = String.Empty

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
