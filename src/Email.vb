Module Email
    Private msModuleName As String = "clsEmail"

    Public gsSmtpServer As String = ""
    Public gsSmtpPort As String = ""
    Public gsSmtpUserName As String = ""
    Public gsSourceEmail As String = ""
    Public gsTargetEmail As String = ""
    Public gbUseSSL As Boolean = False
    Public gsSmtpPassword As String = ""

    ''' <summary>
    ''' A new client is built from the module settings on every call. Failures are logged, not
    ''' raised, so callers cannot tell whether the mail was sent.
    ''' </summary>
    Public Sub SendEmail(ByVal toAddress As String, ByVal subject As String, ByVal body As String)
        Dim smtpClient As Net.Mail.SmtpClient

        Try
            ' The port string is converted to a number here. An empty or non-numeric port throws
            ' and is logged.
            smtpClient = New Net.Mail.SmtpClient(gsSmtpServer, gsSmtpPort)
            smtpClient.UseDefaultCredentials = False
            smtpClient.Credentials = New Net.NetworkCredential(gsSmtpUserName, gsSmtpPassword)
            smtpClient.EnableSsl = gbUseSSL

            Dim mail As Net.Mail.MailMessage = New Net.Mail.MailMessage()
            mail.To.Add(toAddress)
            mail.From = New System.Net.Mail.MailAddress(gsSourceEmail)
            mail.Subject = subject
            mail.Body = body

            smtpClient.Send(mail)
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SendEmail", ex.Message, Erl)
        End Try

    End Sub

End Module
