Imports System.Net.Mail

Public Class SMTP_EMail
    Public Sub sendMessage(ByVal sFromAddress As String, ByVal sBody As String)
        ' ------------------------------------------------------------------------------------------------------------------------
        ' Purpose:          Send a plain-text bug report message.
        ' Example usage:    SMTP_EMail.sendMessage("reply@address", "The body of the message.")
        ' Input parameters: sFromAddress  The sender's reply address.
        '                   sBody         The message's text.
        ' Return value:     n/a.
        ' Date:             07/08/2008 - (07/08/2008)
        ' Date modified:    07/08/2008 - (07/08/2008)
        ' ------------------------------------------------------------------------------------------------------------------------
        Dim rec As New MailMessage()
        Dim oMailAddressFrom As MailAddress = Nothing
        Dim smtp As SmtpClient = New SmtpClient(My.Settings.SmtpServer)
        Try
            ' A malformed or empty reply address throws here, before anything is sent, and the
            ' catch shows the exception text instead.
            oMailAddressFrom = New MailAddress(sFromAddress)
            rec.From = oMailAddressFrom
            rec.To.Add("bugreports@mailhost.example")
            rec.Subject = "My MP4Box GUI: 错误报告"
            rec.Priority = MailPriority.Normal
            rec.Body = sBody
            rec.IsBodyHtml = False
            ' Send errors land in the same catch. Nothing is rethrown or returned, so the caller
            ' cannot tell a failed send from a sent one.
            smtp.Send(rec)
            MessageBox.Show("感谢您的错误报告." & vbCrLf & vbCrLf & "有效的回复地址应期能得到答复." _
            , Application.ProductName & " " & Application.ProductVersion _
            , MessageBoxButtons.OK _
            , MessageBoxIcon.Information _
            , MessageBoxDefaultButton.Button1)
        Catch ex As System.Exception
            ' Failures use the Information icon, the same as success; only the message text
            ' differs.
            MessageBox.Show(ex.Message _
            , Application.ProductName & " " & Application.ProductVersion _
            , MessageBoxButtons.OK _
            , MessageBoxIcon.Information _
            , MessageBoxDefaultButton.Button1)
        Finally
            ' The message and the client are released, and with the client its connection.
            rec.Dispose()
            smtp.Dispose()
            smtp = Nothing
            oMailAddressFrom = Nothing
        End Try
    End Sub
End Class
