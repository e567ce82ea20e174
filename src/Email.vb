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
    ''' Sends to every To address in gsTargetEmail, which the Config window asks for separated
    ''' with ";". Returns True only when the mail went.
    ''' </summary>
    Public Function SendMyEmail(ByVal subject As String, ByVal body As String) As Boolean
        Return SendEmail(Replace(gsTargetEmail, ";", ","), subject, body)
    End Function

    ''' <summary>
    ''' A new client is built from the module settings on every call. toAddress may hold several
    ''' addresses separated with commas. Failures are logged, not raised; the result tells whether
    ''' the mail was sent.
    ''' </summary>
    Public Function SendEmail(ByVal toAddress As String, ByVal subject As String, ByVal body As String) As Boolean
        Dim smtpClient As Net.Mail.SmtpClient = Nothing

        Try
            ' The port string is converted to a number here. An empty or non-numeric port throws
            ' and is logged.
            smtpClient = New Net.Mail.SmtpClient(gsSmtpServer, gsSmtpPort)
            smtpClient.UseDefaultCredentials = False
            smtpClient.Credentials = New Net.NetworkCredential(gsSmtpUserName, gsSmtpPassword)
            smtpClient.EnableSsl = gbUseSSL

            Using mail As Net.Mail.MailMessage = New Net.Mail.MailMessage()
                mail.To.Add(toAddress)
                mail.From = New System.Net.Mail.MailAddress(gsSourceEmail)
                mail.Subject = subject
                mail.Body = body

                smtpClient.Send(mail)
            End Using
            Return True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SendEmail", ex.Message, Erl)
        Finally
            ' Disposing the client ends the SMTP session and closes its connection.
            If smtpClient IsNot Nothing Then smtpClient.Dispose()
        End Try
        Return False

    End Function

End Module
